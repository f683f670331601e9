-- Removes every detail row of one hire-purchase instalment entry (Trx_AR_HPEntry_Detail); saving an existing entry removes them
-- and adds them again.
ALTER PROCEDURE Finproc_Trx_AR_HPEntry_DetailDelete
(
    @Fin_AR_HPEntry_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_HPEntry_Detail WHERE Fin_AR_HPEntry_Code = @Fin_AR_HPEntry_Code
END
