-- Adds one detail row of a capital-allowance entry (QUALIFYING: qualifying expenditure, NONQUALIFYING: residual expenditure) (Trx_AR_CAEntry_Detail) under its header.
ALTER PROCEDURE Finproc_Trx_AR_CAEntry_DetailInsert
(
    @Fin_AR_CAEntry_Code int,
    @DataType nvarchar(20),
    @HistoricalAdjustment numeric(22, 7),
    @Addition numeric(22, 7),
    @AdjImpairment numeric(22, 7),
    @YearEndAmt numeric(22, 7)
)
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Trx_AR_CAEntry_Detail (Fin_AR_CAEntry_Code, DataType, HistoricalAdjustment, Addition, AdjImpairment, YearEndAmt)
    VALUES (@Fin_AR_CAEntry_Code, @DataType, @HistoricalAdjustment, @Addition, @AdjImpairment, @YearEndAmt)
END
