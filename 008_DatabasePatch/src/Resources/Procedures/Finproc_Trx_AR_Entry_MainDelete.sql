-- Removes the header of one asset-register entry (additions and adjustments of an asset item in a period) (Trx_AR_Entry_Main); the caller removes its detail rows first.
ALTER PROCEDURE Finproc_Trx_AR_Entry_MainDelete
(
    @Fin_AR_Entry_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_Entry_Main WHERE Fin_AR_Entry_Code = @Fin_AR_Entry_Code
END
