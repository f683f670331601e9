-- Removes the row of deferred income (temporary difference) with the given code (Trx_AR_DeferredIncomeTD).
ALTER PROCEDURE Finproc_Trx_AR_DeferredIncomeTDDelete
(
    @Fin_AR_DeferIncomeTD_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_DeferredIncomeTD WHERE Fin_AR_DeferIncomeTD_Code = @Fin_AR_DeferIncomeTD_Code
END
