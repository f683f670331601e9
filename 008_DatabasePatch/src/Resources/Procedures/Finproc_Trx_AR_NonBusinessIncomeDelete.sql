-- Removes the row of non-business income with the given code (Trx_AR_NonBusinessIncome).
ALTER PROCEDURE Finproc_Trx_AR_NonBusinessIncomeDelete
(
    @Fin_AR_NonBusinessIncome_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_NonBusinessIncome WHERE Fin_AR_NonBusinessIncome_Code = @Fin_AR_NonBusinessIncome_Code
END
