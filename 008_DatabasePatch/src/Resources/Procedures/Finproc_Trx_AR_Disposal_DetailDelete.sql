-- Removes every detail row of one disposal (Trx_AR_Disposal_Detail); saving an existing entry removes them
-- and adds them again.
ALTER PROCEDURE Finproc_Trx_AR_Disposal_DetailDelete
(
    @Fin_AR_Disposal_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_Disposal_Detail WHERE Fin_AR_Disposal_Code = @Fin_AR_Disposal_Code
END
