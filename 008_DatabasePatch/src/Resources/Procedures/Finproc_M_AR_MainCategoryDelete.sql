ALTER PROCEDURE Finproc_M_AR_MainCategoryDelete
    @Fin_AR_MainCategory_Code int
AS
DELETE FROM M_AR_MainCategory WHERE Fin_AR_MainCategory_Code = @Fin_AR_MainCategory_Code
