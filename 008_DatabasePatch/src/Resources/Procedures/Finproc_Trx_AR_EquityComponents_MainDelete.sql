-- Removes the header of one equity-component entry of an asset item (Trx_AR_EquityComponents_Main); the caller removes its detail rows first.
ALTER PROCEDURE Finproc_Trx_AR_EquityComponents_MainDelete
(
    @Fin_AR_EquityComponents_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_EquityComponents_Main WHERE Fin_AR_EquityComponents_Code = @Fin_AR_EquityComponents_Code
END
