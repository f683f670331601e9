-- Removes every detail row of one finance-lease entry (Trx_AR_FLEntry_Detail); saving an existing entry removes them
-- and adds them again.
ALTER PROCEDURE Finproc_Trx_AR_FLEntry_DetailDelete
(
    @Fin_AR_FLEntry_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_FLEntry_Detail WHERE Fin_AR_FLEntry_Code = @Fin_AR_FLEntry_Code
END
