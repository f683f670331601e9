-- Removes the row of investment tax allowance recognised as deferred tax asset with the given code (Trx_AR_InvestmentTaxAllowance_Deduct).
ALTER PROCEDURE Finproc_Trx_AR_InvestmentTaxAllowance_DeductDelete
(
    @Fin_AR_InvestmentTaxAllowance_Deduct_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_InvestmentTaxAllowance_Deduct WHERE Fin_AR_InvestmentTaxAllowance_Deduct_Code = @Fin_AR_InvestmentTaxAllowance_Deduct_Code
END
