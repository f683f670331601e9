-- Removes the row of group relief with the given code (Trx_AR_GroupRelief).
ALTER PROCEDURE Finproc_Trx_AR_GroupReliefDelete
(
    @Fin_AR_GroupReliefCode int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_GroupRelief WHERE Fin_AR_GroupReliefCode = @Fin_AR_GroupReliefCode
END
