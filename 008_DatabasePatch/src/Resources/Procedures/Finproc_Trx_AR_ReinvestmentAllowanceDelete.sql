-- Removes the row of reinvestment allowance with the given code (Trx_AR_ReinvestmentAllowance).
ALTER PROCEDURE Finproc_Trx_AR_ReinvestmentAllowanceDelete
(
    @Fin_AR_ReinvestmentAllowance_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_ReinvestmentAllowance WHERE Fin_AR_ReinvestmentAllowance_Code = @Fin_AR_ReinvestmentAllowance_Code
END
