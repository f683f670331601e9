-- Removes the row of profit or loss before tax with the given code (Trx_AR_PLBeforeTax).
ALTER PROCEDURE Finproc_Trx_AR_PLBeforeTaxDelete
(
    @Fin_AR_PLBeforeTax_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_PLBeforeTax WHERE Fin_AR_PLBeforeTax_Code = @Fin_AR_PLBeforeTax_Code
END
