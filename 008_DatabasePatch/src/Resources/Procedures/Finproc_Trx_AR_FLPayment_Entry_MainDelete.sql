-- Removes the header of one finance-lease payment of an asset item (Trx_AR_FLPayment_Entry_Main); the caller removes its detail rows first.
ALTER PROCEDURE Finproc_Trx_AR_FLPayment_Entry_MainDelete
(
    @Fin_AR_FLPaymentEntry_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_FLPayment_Entry_Main WHERE Fin_AR_FLPaymentEntry_Code = @Fin_AR_FLPaymentEntry_Code
END
