-- Lists the Tax Written Down entries of a company's year period by period up to the period asked for (all
-- when it is empty), with each line's balance (historical adjustment + additions - disposal - initial and
-- annual allowances). The patch runs this script on its own (no create step), so it replaces the procedure
-- whole.
IF OBJECT_ID('Finproc_Trx_TaxWrittenDownReport') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_TaxWrittenDownReport
EXEC('CREATE PROCEDURE Finproc_Trx_TaxWrittenDownReport
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
AS
SELECT T.FiscalYear, T.FiscalMonth, T.DataType, ISNULL(T.HistoricalAdjustment, 0) AS HistoricalAdjustment,
    ISNULL(T.Additions, 0) AS Additions, ISNULL(T.Disposal, 0) AS Disposal, ISNULL(T.InitialAllowance, 0) AS InitialAllowance,
    ISNULL(T.AnnualAllowance, 0) AS AnnualAllowance,
    ISNULL(T.HistoricalAdjustment, 0) + ISNULL(T.Additions, 0) - ISNULL(T.Disposal, 0) - ISNULL(T.InitialAllowance, 0)
        - ISNULL(T.AnnualAllowance, 0) AS Balance
FROM Trx_TaxWrittenDown T
WHERE T.CompanyID = CAST(@sCompanyID AS int) AND T.FiscalYear = @sYear
  AND (ISNULL(@sPeriod, '''') = '''' OR CAST(T.FiscalMonth AS int) <= CAST(@sPeriod AS int))
ORDER BY T.DataType, CAST(T.FiscalMonth AS int)')
