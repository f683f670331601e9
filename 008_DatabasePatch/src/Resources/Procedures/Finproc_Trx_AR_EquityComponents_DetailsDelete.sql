-- Removes every detail row of one equity-component entry (Trx_AR_EquityComponents_Details); saving an existing entry removes them
-- and adds them again.
ALTER PROCEDURE Finproc_Trx_AR_EquityComponents_DetailsDelete
(
    @Fin_AR_EquityComponents_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_EquityComponents_Details WHERE Fin_AR_EquityComponents_Code = @Fin_AR_EquityComponents_Code
END
