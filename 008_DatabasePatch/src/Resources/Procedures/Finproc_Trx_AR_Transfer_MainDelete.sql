-- Removes the header of one transfer of cost and allowances from one asset item (CA item) to another (Trx_AR_Transfer_Main); the caller removes its detail rows first.
ALTER PROCEDURE Finproc_Trx_AR_Transfer_MainDelete
(
    @Fin_AR_Trsf_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_Transfer_Main WHERE Fin_AR_Trsf_Code = @Fin_AR_Trsf_Code
END
