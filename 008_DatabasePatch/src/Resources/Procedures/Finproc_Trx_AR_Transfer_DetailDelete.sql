-- Removes every detail row of one transfer (CVAmt: cost, APAmt: accumulated depreciation, ResidualAmt: residual expenditure moved) (Trx_AR_Transfer_Detail); saving an existing entry removes them
-- and adds them again.
ALTER PROCEDURE Finproc_Trx_AR_Transfer_DetailDelete
(
    @Fin_AR_Trsf_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM Trx_AR_Transfer_Detail WHERE Fin_AR_Trsf_Code = @Fin_AR_Trsf_Code
END
