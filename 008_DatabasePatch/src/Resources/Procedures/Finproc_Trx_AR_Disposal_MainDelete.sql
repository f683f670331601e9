-- Removes the header of one disposal of an asset item (and its CA item; IsDisposalItem: the item goes out of the register for good) (Trx_AR_Disposal_Main); the caller removes its detail rows first.
ALTER PROCEDURE Finproc_Trx_AR_Disposal_MainDelete
(
    @Fin_AR_Disposal_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_Disposal_Main WHERE Fin_AR_Disposal_Code = @Fin_AR_Disposal_Code
END
