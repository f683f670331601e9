-- Removes the row of industrial adjustment allowance with the given code (Trx_AR_IndustrialAdjustmentAllowance).
ALTER PROCEDURE Finproc_Trx_AR_IndustrialAdjustmentAllowanceDelete
(
    @Fin_AR_IndustrialAdjAllowance_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_IndustrialAdjustmentAllowance WHERE Fin_AR_IndustrialAdjAllowance_Code = @Fin_AR_IndustrialAdjAllowance_Code
END
