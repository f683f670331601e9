-- Adds one detail row of a transfer (CVAmt: cost, APAmt: accumulated depreciation, ResidualAmt: residual expenditure moved) (Trx_AR_Transfer_Detail) under its header.
ALTER PROCEDURE Finproc_Trx_AR_Transfer_DetailInsert
(
    @Fin_AR_Trsf_Code int,
    @DataType nvarchar(20),
    @CVAmt numeric(22, 7),
    @APAmt numeric(22, 7),
    @ResidualAmt numeric(22, 7)
)
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Trx_AR_Transfer_Detail (Fin_AR_Trsf_Code, DataType, CVAmt, APAmt, ResidualAmt)
    VALUES (@Fin_AR_Trsf_Code, @DataType, @CVAmt, @APAmt, @ResidualAmt)
END
