-- Removes the row of under / over provision of current tax with the given code (Trx_AR_UnderOverProvCurrentTax).
ALTER PROCEDURE Finproc_Trx_AR_UnderOverProvCurrentTaxDelete
(
    @Fin_AR_UnderOverProvCurrentTax_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_UnderOverProvCurrentTax WHERE Fin_AR_UnderOverProvCurrentTax_Code = @Fin_AR_UnderOverProvCurrentTax_Code
END
