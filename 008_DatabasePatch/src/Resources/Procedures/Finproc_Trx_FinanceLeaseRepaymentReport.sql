-- Lists the finance lease repayments of a company's year up to the period asked for (all when it is empty):
-- each lease item with its sub category and type of payment, and the principal and interest of each period.
-- The patch runs this script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_FinanceLeaseRepaymentReport') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_FinanceLeaseRepaymentReport
EXEC('CREATE PROCEDURE Finproc_Trx_FinanceLeaseRepaymentReport
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
AS
SELECT D.FiscalYear, D.FiscalMonth, M.TrxID, M.ItemDescription, S.Description AS SubCategory, M.TypeOfPayment, D.DataType,
    ISNULL(D.Principal, 0) AS Principal, ISNULL(D.Interest, 0) AS Interest,
    ISNULL(D.Principal, 0) + ISNULL(D.Interest, 0) AS Total
FROM Trx_FinanceLeaseRepayment_Main M
    INNER JOIN Trx_FinanceLeaseRepayment_Details D ON D.TrxID = M.TrxID
    LEFT JOIN M_SubCategory S ON S.SubCategoryID = M.SubCategoryID
WHERE M.CompanyID = CAST(@sCompanyID AS int) AND D.FiscalYear = @sYear
  AND (ISNULL(@sPeriod, '''') = '''' OR CAST(D.FiscalMonth AS int) <= CAST(@sPeriod AS int))
ORDER BY M.ItemDescription, CAST(D.FiscalMonth AS int), D.DataType')
