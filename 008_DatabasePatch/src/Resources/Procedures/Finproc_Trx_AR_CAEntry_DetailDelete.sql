-- Removes every detail row of one capital-allowance entry (QUALIFYING: qualifying expenditure, NONQUALIFYING: residual expenditure) (Trx_AR_CAEntry_Detail); saving an existing entry removes them
-- and adds them again.
ALTER PROCEDURE Finproc_Trx_AR_CAEntry_DetailDelete
(
    @Fin_AR_CAEntry_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_CAEntry_Detail WHERE Fin_AR_CAEntry_Code = @Fin_AR_CAEntry_Code
END
