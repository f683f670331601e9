-- Removes the row of pioneer losses with the given code (Trx_AR_PioneerLoss).
ALTER PROCEDURE Finproc_Trx_AR_PioneerLossDelete
(
    @Fin_AR_PioneerLoss_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_PioneerLoss WHERE Fin_AR_PioneerLoss_Code = @Fin_AR_PioneerLoss_Code
END
