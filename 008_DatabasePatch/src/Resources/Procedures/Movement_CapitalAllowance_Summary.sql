-- The capital allowances of a period for the capital allowance summary: initial and annual allowance of
-- the capital allowance entries (the qualifying additions of each entry at its class's initial allowance
-- rate for the year; its qualifying expenditure, historical adjustment plus additions less disposals, at
-- the annual allowance rate) and the initial and annual allowance of the tax written down schedule.
-- The patch runs this script on its own (no create step), so it replaces the procedure whole.
CREATE OR ALTER PROCEDURE Movement_CapitalAllowance_Summary
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @TotalIA float OUTPUT,
    @TotalAA float OUTPUT,
    @TotalTaxIA float OUTPUT,
    @TotalTaxAA float OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @nCompanyID int
    SET @nCompanyID = CAST(@sCompanyID AS int)
    SELECT @TotalIA = ISNULL(SUM(ISNULL(S.Additions, 0) * ISNULL(R.InitialAllowanceRate, 0) / 100.0), 0),
           @TotalAA = ISNULL(SUM((ISNULL(S.HistoricalAdjustment, 0) + ISNULL(S.Additions, 0) - ISNULL(S.Disposal, 0)) * ISNULL(R.AnnualAllowanceRate, 0) / 100.0), 0)
    FROM Trx_CapitalAllowance_SubDetail S
         INNER JOIN Trx_CapitalAllowance_Detail D ON S.ItemNo = D.ItemNo
         LEFT JOIN M_RateOfCapitalAllowance R ON R.CompanyID = D.CompanyID AND R.ClassID = D.ClassID AND R.FiscalYear = S.FiscalYear
    WHERE S.CompanyID = @nCompanyID AND S.FiscalYear = @sYear AND CAST(S.FiscalMonth AS int) = CAST(@sPeriod AS int)
      AND S.DataType = 'QUALIFYING'
    SELECT @TotalTaxIA = ISNULL(SUM(ISNULL(InitialAllowance, 0)), 0), @TotalTaxAA = ISNULL(SUM(ISNULL(AnnualAllowance, 0)), 0)
    FROM Trx_TaxWrittenDown
    WHERE CompanyID = @nCompanyID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
END
