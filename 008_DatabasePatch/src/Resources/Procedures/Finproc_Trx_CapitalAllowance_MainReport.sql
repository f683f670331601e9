-- Lists the capital allowance headings of a company's year up to the period asked for (all when it is
-- empty) with their sub category and main category and the items entered under each. The patch runs this
-- script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_CapitalAllowance_MainReport') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_CapitalAllowance_MainReport
EXEC('CREATE PROCEDURE Finproc_Trx_CapitalAllowance_MainReport
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
AS
SELECT M.TrxID, M.FiscalYear, M.FiscalMonth, M.Header, C.Description AS MainCategory, S.Description AS SubCategory,
    D.ItemNo, D.Description AS ItemDescription, D.YearOfPurchase, D.UseFormula
FROM Trx_CapitalAllowance_Main M
    LEFT JOIN M_SubCategory S ON S.SubCategoryID = M.SubCategoryID
    LEFT JOIN M_MainCategory C ON C.CategoryID = S.CategoryID
    LEFT JOIN Trx_CapitalAllowance_Detail D ON D.TrxID = M.TrxID
WHERE M.CompanyID = CAST(@sCompanyID AS int) AND M.FiscalYear = @sYear
  AND (ISNULL(@sPeriod, '''') = '''' OR CAST(M.FiscalMonth AS int) <= CAST(@sPeriod AS int))
ORDER BY C.Description, S.Description, M.Header, D.ItemNo')
