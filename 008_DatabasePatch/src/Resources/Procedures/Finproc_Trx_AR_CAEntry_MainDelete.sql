-- Removes the header of one capital-allowance entry of a CA item in a period (Trx_AR_CAEntry_Main); the caller removes its detail rows first.
ALTER PROCEDURE Finproc_Trx_AR_CAEntry_MainDelete
(
    @Fin_AR_CAEntry_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_CAEntry_Main WHERE Fin_AR_CAEntry_Code = @Fin_AR_CAEntry_Code
END
