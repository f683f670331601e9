-- Removes the header of one hire-purchase instalment entry of a CA item (Trx_AR_HPEntry_Main); the caller removes its detail rows first.
ALTER PROCEDURE Finproc_Trx_AR_HPEntry_MainDelete
(
    @Fin_AR_HPEntry_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_HPEntry_Main WHERE Fin_AR_HPEntry_Code = @Fin_AR_HPEntry_Code
END
