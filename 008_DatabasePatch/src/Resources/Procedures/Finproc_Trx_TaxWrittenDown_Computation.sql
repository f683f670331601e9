-- The balances the Tax Written Down screen brings forward into a company's year: @nQualiBF the qualifying
-- expenditure (DataType EXPENDITURE) and @nResidualBF the residual expenditure (DataType RESIDUAL) of all
-- earlier years, each historical adjustments + additions - disposals - initial and annual allowances, as the
-- Tax Written Down report counts its balance brought forward (the screen adds the year's earlier periods
-- itself). @sPeriod is taken for the screen's call and not needed. The patch runs this script on its own (no
-- create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_TaxWrittenDown_Computation') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_TaxWrittenDown_Computation
EXEC('CREATE PROCEDURE Finproc_Trx_TaxWrittenDown_Computation
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @nQualiBF float = NULL OUTPUT,
    @nResidualBF float = NULL OUTPUT
AS
SELECT @nQualiBF = ISNULL(SUM(CASE WHEN DataType = ''EXPENDITURE'' THEN ISNULL(HistoricalAdjustment, 0.0) + ISNULL(Additions, 0.0)
                                   - ISNULL(Disposal, 0.0) - ISNULL(InitialAllowance, 0.0) - ISNULL(AnnualAllowance, 0.0) ELSE 0.0 END), 0.0),
       @nResidualBF = ISNULL(SUM(CASE WHEN DataType = ''RESIDUAL'' THEN ISNULL(HistoricalAdjustment, 0.0) + ISNULL(Additions, 0.0)
                                   - ISNULL(Disposal, 0.0) - ISNULL(InitialAllowance, 0.0) - ISNULL(AnnualAllowance, 0.0) ELSE 0.0 END), 0.0)
FROM Trx_TaxWrittenDown
WHERE CompanyID = CAST(@sCompanyID AS int) AND FiscalYear < @sYear')
