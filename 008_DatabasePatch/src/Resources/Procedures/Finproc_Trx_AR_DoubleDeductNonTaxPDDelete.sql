-- Removes the row of double deduction and non-taxable income with the given code (Trx_AR_DoubleDeductNonTaxPD).
ALTER PROCEDURE Finproc_Trx_AR_DoubleDeductNonTaxPDDelete
(
    @Fin_AR_DoubleDeductNonTaxPD_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_DoubleDeductNonTaxPD WHERE Fin_AR_DoubleDeductNonTaxPD_Code = @Fin_AR_DoubleDeductNonTaxPD_Code
END
