-- Removes the row of investment tax allowance with the given code (Trx_AR_InvestmentTaxAllowance).
ALTER PROCEDURE Finproc_Trx_AR_InvestmentTaxAllowanceDelete
(
    @Fin_AR_InvestmentTaxAllowance_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_InvestmentTaxAllowance WHERE Fin_AR_InvestmentTaxAllowance_Code = @Fin_AR_InvestmentTaxAllowance_Code
END
