-- Removes the row of non-deductible expenses (temporary difference) with the given code (Trx_AR_NonDeductableExpensesTD).
ALTER PROCEDURE Finproc_Trx_AR_NonDeductableExpensesTDDelete
(
    @Fin_AR_NonDeductExpTD_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_NonDeductableExpensesTD WHERE Fin_AR_NonDeductExpTD_Code = @Fin_AR_NonDeductExpTD_Code
END
