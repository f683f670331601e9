-- Adds one detail row of a finance-lease entry (Trx_AR_FLEntry_Detail) under its header.
ALTER PROCEDURE Finproc_Trx_AR_FLEntry_DetailInsert
(
    @Fin_AR_FLEntry_Code int,
    @DataType nvarchar(20),
    @CodeType nvarchar(20),
    @HistoricalAdjustment numeric(22, 7),
    @Addition numeric(22, 7)
)
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Trx_AR_FLEntry_Detail (Fin_AR_FLEntry_Code, DataType, CodeType, HistoricalAdjustment, Addition)
    VALUES (@Fin_AR_FLEntry_Code, @DataType, @CodeType, @HistoricalAdjustment, @Addition)
END
