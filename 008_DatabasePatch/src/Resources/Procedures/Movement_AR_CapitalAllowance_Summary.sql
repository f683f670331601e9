-- The capital allowances of a period for the asset register's capital allowance summary: initial and
-- annual allowance of the capital allowance entries (the qualifying additions of each CA item at its
-- initial allowance rate for the year; its qualifying expenditure, historical adjustment plus additions
-- plus adjustments, at the annual allowance rate) and the initial and annual allowance entered in the
-- utilisation of capital allowances of the period, every business source together.
ALTER PROCEDURE Movement_AR_CapitalAllowance_Summary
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
    SELECT @TotalIA = ISNULL(SUM(ISNULL(B.Addition, 0) * ISNULL(R.InitialAllowanceRate, 0) / 100.0), 0),
           @TotalAA = ISNULL(SUM((ISNULL(B.HistoricalAdjustment, 0) + ISNULL(B.Addition, 0) + ISNULL(B.AdjImpairment, 0)) * ISNULL(R.AnnualAllowanceRate, 0) / 100.0), 0)
    FROM Trx_AR_CAEntry_Main A
         INNER JOIN Trx_AR_CAEntry_Detail B ON A.Fin_AR_CAEntry_Code = B.Fin_AR_CAEntry_Code
         LEFT JOIN Trx_AR_RateOfCapitalAllowance R ON R.Fin_AR_CAItem_Code = A.Fin_AR_CAItem_Code AND R.CompanyID = A.CompanyID AND R.FiscalYear = A.FiscalYear
    WHERE A.CompanyID = @nCompanyID AND A.FiscalYear = @sYear AND CAST(A.FiscalMonth AS int) = CAST(@sPeriod AS int)
      AND B.DataType = 'QUALIFYING'
    SELECT @TotalTaxIA = ISNULL(SUM(ISNULL(InitialAllowance, 0)), 0), @TotalTaxAA = ISNULL(SUM(ISNULL(AnnualAllowance, 0)), 0)
    FROM Trx_AR_UtilisationCA
    WHERE CompanyID = @nCompanyID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
END
