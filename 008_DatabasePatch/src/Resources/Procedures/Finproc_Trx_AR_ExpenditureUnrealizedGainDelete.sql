-- Removes the row of expenditure / unrealised gain (temporary difference) with the given code (Trx_AR_ExpenditureUnrealizedGain).
ALTER PROCEDURE Finproc_Trx_AR_ExpenditureUnrealizedGainDelete
(
    @Fin_AR_ExpenditureUnrealGain_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_ExpenditureUnrealizedGain WHERE Fin_AR_ExpenditureUnrealGain_Code = @Fin_AR_ExpenditureUnrealGain_Code
END
