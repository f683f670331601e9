ALTER PROCEDURE Finproc_M_AR_AssetsTypeUpdate
    @CompanyID int,
    @Code nvarchar(20),
    @Description nvarchar(100),
    @Fin_AR_AssetType_Code int
AS
UPDATE M_AR_AssetsType SET Code = @Code, Description = @Description
WHERE CompanyID = @CompanyID AND Fin_AR_AssetType_Code = @Fin_AR_AssetType_Code
