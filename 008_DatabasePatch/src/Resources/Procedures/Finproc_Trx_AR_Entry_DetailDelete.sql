-- Removes every detail row of one asset-register entry (CodeType CSR: cost, AP: accumulated depreciation; DataType QUALIFYING or NONQUALIFYING) (Trx_AR_Entry_Detail); saving an existing entry removes them
-- and adds them again.
ALTER PROCEDURE Finproc_Trx_AR_Entry_DetailDelete
(
    @Fin_AR_Entry_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_Entry_Detail WHERE Fin_AR_Entry_Code = @Fin_AR_Entry_Code
END
