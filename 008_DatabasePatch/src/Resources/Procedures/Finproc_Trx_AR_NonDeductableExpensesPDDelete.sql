-- Removes the row of non-deductible expenses (permanent difference) with the given code (Trx_AR_NonDeductableExpensesPD).
ALTER PROCEDURE Finproc_Trx_AR_NonDeductableExpensesPDDelete
(
    @Fin_AR_NonDeductExpPD_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_NonDeductableExpensesPD WHERE Fin_AR_NonDeductExpPD_Code = @Fin_AR_NonDeductExpPD_Code
END
