ALTER PROCEDURE Finproc_M_AR_MainCategoryUpdate
    @CompanyID int,
    @Code nvarchar(20),
    @Description nvarchar(100),
    @Fin_AR_AssetType_Code int,
    @Fin_AR_MainCategory_Code int
AS
UPDATE M_AR_MainCategory SET Code = @Code, Description = @Description, Fin_AR_AssetType_Code = @Fin_AR_AssetType_Code
WHERE CompanyID = @CompanyID AND Fin_AR_MainCategory_Code = @Fin_AR_MainCategory_Code
