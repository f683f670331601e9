-- Removes the row of industrial adjustment allowance recognised as deferred tax asset with the given code (Trx_AR_IndustrialAdjAllowance_Deduct).
ALTER PROCEDURE Finproc_Trx_AR_IndustrialAdjAllowance_DeductDelete
(
    @Fin_AR_IndustrialAdjAllowance_Deduct_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_IndustrialAdjAllowance_Deduct WHERE Fin_AR_IndustrialAdjAllowance_Deduct_Code = @Fin_AR_IndustrialAdjAllowance_Deduct_Code
END
