-- Adds one detail row of a asset-register entry (CodeType CSR: cost, AP: accumulated depreciation; DataType QUALIFYING or NONQUALIFYING) (Trx_AR_Entry_Detail) under its header.
ALTER PROCEDURE Finproc_Trx_AR_Entry_DetailInsert
(
    @Fin_AR_Entry_Code int,
    @DataType nvarchar(20),
    @CodeType nvarchar(20),
    @HistoricalAdjustment numeric(22, 7),
    @Addition numeric(22, 7),
    @AdjImpairment numeric(22, 7)
)
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Trx_AR_Entry_Detail (Fin_AR_Entry_Code, DataType, CodeType, HistoricalAdjustment, Addition, AdjImpairment)
    VALUES (@Fin_AR_Entry_Code, @DataType, @CodeType, @HistoricalAdjustment, @Addition, @AdjImpairment)
END
