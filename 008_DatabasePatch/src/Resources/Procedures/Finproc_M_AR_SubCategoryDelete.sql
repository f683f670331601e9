ALTER PROCEDURE Finproc_M_AR_SubCategoryDelete
    @Fin_AR_SubCategory_Code int
AS
DELETE FROM M_AR_SubCategory WHERE Fin_AR_SubCategory_Code = @Fin_AR_SubCategory_Code
