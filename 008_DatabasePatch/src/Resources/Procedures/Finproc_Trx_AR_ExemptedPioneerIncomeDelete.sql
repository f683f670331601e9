-- Removes the row of exempted pioneer income with the given code (Trx_AR_ExemptedPioneerIncome).
ALTER PROCEDURE Finproc_Trx_AR_ExemptedPioneerIncomeDelete
(
    @Fin_AR_ExemptedPioneerIncome_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_ExemptedPioneerIncome WHERE Fin_AR_ExemptedPioneerIncome_Code = @Fin_AR_ExemptedPioneerIncome_Code
END
