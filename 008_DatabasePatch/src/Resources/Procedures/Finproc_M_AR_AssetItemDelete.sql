ALTER PROCEDURE Finproc_M_AR_AssetItemDelete
    @Fin_AR_Item_Code int
AS
DELETE FROM M_AR_AssetItem WHERE Fin_AR_Item_Code = @Fin_AR_Item_Code
