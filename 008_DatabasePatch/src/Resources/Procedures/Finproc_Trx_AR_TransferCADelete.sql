-- Removes one transfer of capital allowances from one business source to another (Trx_AR_TransferCA).
ALTER PROCEDURE Finproc_Trx_AR_TransferCADelete
(
    @Fin_AR_TransferCA_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_TransferCA WHERE Fin_AR_TransferCA_Code = @Fin_AR_TransferCA_Code
END
