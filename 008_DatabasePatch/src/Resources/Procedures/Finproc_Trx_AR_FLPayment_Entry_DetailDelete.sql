-- Removes every detail row of one finance-lease payment (principal and interest) (Trx_AR_FLPayment_Entry_Detail); saving an existing entry removes them
-- and adds them again.
ALTER PROCEDURE Finproc_Trx_AR_FLPayment_Entry_DetailDelete
(
    @Fin_AR_FLPaymentEntry_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_FLPayment_Entry_Detail WHERE Fin_AR_FLPaymentEntry_Code = @Fin_AR_FLPaymentEntry_Code
END
