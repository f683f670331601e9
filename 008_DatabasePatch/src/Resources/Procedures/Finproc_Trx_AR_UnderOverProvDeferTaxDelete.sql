-- Removes the row of under / over provision of deferred tax with the given code (Trx_AR_UnderOverProvDeferTax).
ALTER PROCEDURE Finproc_Trx_AR_UnderOverProvDeferTaxDelete
(
    @Fin_AR_UnderOverProvDeferTax_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_UnderOverProvDeferTax WHERE Fin_AR_UnderOverProvDeferTax_Code = @Fin_AR_UnderOverProvDeferTax_Code
END
