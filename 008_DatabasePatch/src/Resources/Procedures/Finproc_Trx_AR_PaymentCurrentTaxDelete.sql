-- Removes the row of payment / recovery of current tax with the given code (Trx_AR_PaymentCurrentTax).
ALTER PROCEDURE Finproc_Trx_AR_PaymentCurrentTaxDelete
(
    @Fin_AR_PaymentCurrentTax_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_PaymentCurrentTax WHERE Fin_AR_PaymentCurrentTax_Code = @Fin_AR_PaymentCurrentTax_Code
END
