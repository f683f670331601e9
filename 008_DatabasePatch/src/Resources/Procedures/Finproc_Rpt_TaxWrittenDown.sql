CREATE OR ALTER PROCEDURE Finproc_Rpt_TaxWrittenDown
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
AS
SELECT T.DataType,
    ISNULL(SUM(CASE WHEN T.FiscalYear < @sYear THEN ISNULL(T.HistoricalAdjustment, 0) + ISNULL(T.Additions, 0) - ISNULL(T.Disposal, 0)
                    - ISNULL(T.InitialAllowance, 0) - ISNULL(T.AnnualAllowance, 0) ELSE 0 END), 0) AS BalanceBF,
    ISNULL(SUM(CASE WHEN T.FiscalYear = @sYear THEN ISNULL(T.HistoricalAdjustment, 0) ELSE 0 END), 0) AS HistoricalAdjustment,
    ISNULL(SUM(CASE WHEN T.FiscalYear = @sYear THEN ISNULL(T.Additions, 0) ELSE 0 END), 0) AS Additions,
    ISNULL(SUM(CASE WHEN T.FiscalYear = @sYear THEN ISNULL(T.Disposal, 0) ELSE 0 END), 0) AS Disposal,
    ISNULL(SUM(CASE WHEN T.FiscalYear = @sYear THEN ISNULL(T.InitialAllowance, 0) ELSE 0 END), 0) AS InitialAllowance,
    ISNULL(SUM(CASE WHEN T.FiscalYear = @sYear THEN ISNULL(T.AnnualAllowance, 0) ELSE 0 END), 0) AS AnnualAllowance,
    ISNULL(SUM(ISNULL(T.HistoricalAdjustment, 0) + ISNULL(T.Additions, 0) - ISNULL(T.Disposal, 0)
               - ISNULL(T.InitialAllowance, 0) - ISNULL(T.AnnualAllowance, 0)), 0) AS BalanceCF
FROM Trx_TaxWrittenDown T
WHERE T.CompanyID = CAST(@sCompanyID AS int)
  AND (T.FiscalYear < @sYear OR (T.FiscalYear = @sYear AND (ISNULL(@sPeriod, '') = '' OR CAST(T.FiscalMonth AS int) <= CAST(@sPeriod AS int))))
GROUP BY T.DataType
ORDER BY T.DataType DESC
