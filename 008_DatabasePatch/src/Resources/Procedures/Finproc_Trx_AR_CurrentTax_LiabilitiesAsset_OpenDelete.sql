-- Removes the row of opening current tax liabilities / assets with the given code (Trx_AR_CurrentTax_LiabilitiesAsset_Open).
ALTER PROCEDURE Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenDelete
(
    @Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_CurrentTax_LiabilitiesAsset_Open WHERE Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code = @Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code
END
