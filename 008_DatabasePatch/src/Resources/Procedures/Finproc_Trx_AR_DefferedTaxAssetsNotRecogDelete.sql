-- Removes the row of deferred tax assets not recognised with the given code (Trx_AR_DefferedTaxAssetsNotRecog).
ALTER PROCEDURE Finproc_Trx_AR_DefferedTaxAssetsNotRecogDelete
(
    @Fin_AR_DeferTax_AssetNotRecog_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_DefferedTaxAssetsNotRecog WHERE Fin_AR_DeferTax_AssetNotRecog_Code = @Fin_AR_DeferTax_AssetNotRecog_Code
END
