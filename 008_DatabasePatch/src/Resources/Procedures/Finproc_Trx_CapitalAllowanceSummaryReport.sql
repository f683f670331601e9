-- Lists the Capital Allowance Summary of a company's year period by period up to the period asked for (all
-- when it is empty): historical adjustment, net balancing allowance, initial and annual allowances,
-- allowances forfeited, other adjustments, allowances utilised, residual expenditure brought and carried
-- forward and IBA utilised. The patch runs this script on its own (no create step), so it replaces the
-- procedure whole.
IF OBJECT_ID('Finproc_Trx_CapitalAllowanceSummaryReport') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_CapitalAllowanceSummaryReport
EXEC('CREATE PROCEDURE Finproc_Trx_CapitalAllowanceSummaryReport
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
AS
SELECT S.FiscalYear, S.FiscalMonth, ISNULL(S.HistoricalAdjustment, 0) AS HistoricalAdjustment,
    ISNULL(S.NetBalancingAllowance, 0) AS NetBalancingAllowance, ISNULL(S.InitialAllowance, 0) AS InitialAllowance,
    ISNULL(S.AnnualAllowance, 0) AS AnnualAllowance, ISNULL(S.CapitalAllowanceForfeithed, 0) AS CapitalAllowanceForfeithed,
    ISNULL(S.OtherAdjustment, 0) AS OtherAdjustment, ISNULL(S.CapitalAllowanceUtilised, 0) AS CapitalAllowanceUtilised,
    ISNULL(S.ResidualExpenditureBF, 0) AS ResidualExpenditureBF, ISNULL(S.ResidualExpenditureCF, 0) AS ResidualExpenditureCF,
    ISNULL(S.IBAUtilised, 0) AS IBAUtilised
FROM Trx_CapitalAllowanceSummary S
WHERE S.CompanyID = CAST(@sCompanyID AS int) AND S.FiscalYear = @sYear
  AND (ISNULL(@sPeriod, '''') = '''' OR CAST(S.FiscalMonth AS int) <= CAST(@sPeriod AS int))
ORDER BY CAST(S.FiscalMonth AS int)')
