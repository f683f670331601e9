ALTER PROCEDURE Finproc_M_AR_AssetsTypeDelete
    @Fin_AR_AssetType_Code int
AS
DELETE FROM M_AR_AssetsType WHERE Fin_AR_AssetType_Code = @Fin_AR_AssetType_Code
