-- Lists the disposals of a company's year up to the period asked for (all when it is empty) with their sub
-- category, and each one's balancing charge (disposal proceeds above the tax written down value) or
-- balancing allowance (tax written down value above the proceeds). The patch runs this script on its own (no
-- create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_BalanceAllowanceChargesReport') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_BalanceAllowanceChargesReport
EXEC('CREATE PROCEDURE Finproc_Trx_BalanceAllowanceChargesReport
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
AS
SELECT D.FiscalYear, D.FiscalMonth, M.TrxID, M.Description, S.Description AS SubCategory, M.DateOfAcquisition,
    M.Clawback, M.TypeOfFinancingCode, D.DataType, ISNULL(D.DisposalProceed, 0) AS DisposalProceed, ISNULL(D.Cost, 0) AS Cost,
    ISNULL(D.AccumulatedDepreciation, 0) AS AccumulatedDepreciation, ISNULL(D.TWDV, 0) AS TWDV,
    ISNULL(D.NotionAllowance, 0) AS NotionAllowance,
    CASE WHEN ISNULL(D.DisposalProceed, 0) > ISNULL(D.TWDV, 0) THEN ISNULL(D.DisposalProceed, 0) - ISNULL(D.TWDV, 0) ELSE 0 END AS BalancingCharge,
    CASE WHEN ISNULL(D.TWDV, 0) > ISNULL(D.DisposalProceed, 0) THEN ISNULL(D.TWDV, 0) - ISNULL(D.DisposalProceed, 0) ELSE 0 END AS BalancingAllowance
FROM Trx_BalanceAllowanceCharges_Main M
    INNER JOIN Trx_BalanceAllowanceCharges_Details D ON D.TrxID = M.TrxID
    LEFT JOIN M_SubCategory S ON S.SubCategoryID = M.SubCategoryID
WHERE M.CompanyID = CAST(@sCompanyID AS int) AND D.FiscalYear = @sYear
  AND (ISNULL(@sPeriod, '''') = '''' OR CAST(D.FiscalMonth AS int) <= CAST(@sPeriod AS int))
ORDER BY S.Description, M.Description, CAST(D.FiscalMonth AS int)')
