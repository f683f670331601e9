ALTER PROCEDURE Finproc_M_AR_SubCategoryUpdate
    @CompanyID int,
    @Code nvarchar(20),
    @Description nvarchar(100),
    @Fin_AR_MainCategory_Code int,
    @Fin_AR_SubCategory_Code int
AS
UPDATE M_AR_SubCategory SET Code = @Code, Description = @Description, Fin_AR_MainCategory_Code = @Fin_AR_MainCategory_Code
WHERE CompanyID = @CompanyID AND Fin_AR_SubCategory_Code = @Fin_AR_SubCategory_Code
