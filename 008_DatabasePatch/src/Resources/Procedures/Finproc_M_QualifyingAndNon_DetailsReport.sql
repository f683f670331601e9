ALTER PROCEDURE Finproc_M_QualifyingAndNon_DetailsReport
    @CompanyID int,
    @FiscalYear nvarchar(20)
AS
-- The transfers between sub categories of the company's year, with the sub categories' names.
SELECT D.FiscalMonth, D.DataType, D.CodeType, D.Description, F.Description AS FromSubCategory, T.Description AS ToSubCategory,
    D.FromType, D.ToType, D.Amount
FROM M_QualifyingAndNon_Details D
    LEFT JOIN M_SubCategory F ON D.FromSubCategoryID = F.SubCategoryID
    LEFT JOIN M_SubCategory T ON D.ToSubCategoryID = T.SubCategoryID
WHERE D.CompanyID = @CompanyID AND D.FiscalYear = @FiscalYear
ORDER BY D.FiscalMonth, D.TransferID
