-- Removes the header of one finance-lease entry of an asset item (Trx_AR_FLEntry_Main); the caller removes its detail rows first.
ALTER PROCEDURE Finproc_Trx_AR_FLEntry_MainDelete
(
    @Fin_AR_FLEntry_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_FLEntry_Main WHERE Fin_AR_FLEntry_Code = @Fin_AR_FLEntry_Code
END
