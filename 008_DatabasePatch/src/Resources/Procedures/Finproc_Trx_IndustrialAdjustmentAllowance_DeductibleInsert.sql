-- Adds the industrial adjustment allowance recognised as deferred tax assets of one period (Trx_IndustrialAdjustmentAllowance_Deductible); the amounts come as text from the screen.
ALTER PROCEDURE Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleInsert
(
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth int,
    @HistoricalAdjustment nvarchar(20),
    @CurrentYear nvarchar(20),
    @AmountForfeithed nvarchar(20),
    @OtherAdjustment nvarchar(20),
    @Utilised nvarchar(20),
    @Description nvarchar(100)
)
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Trx_IndustrialAdjustmentAllowance_Deductible (CompanyID, FiscalYear, FiscalMonth, HistoricalAdjustment, CurrentYear, AmountForfeithed, OtherAdjustment, Utilised, Description)
    VALUES (CAST(@CompanyID AS int), @FiscalYear, CAST(@FiscalMonth AS nvarchar(20)), CAST(@HistoricalAdjustment AS numeric(22, 7)), CAST(@CurrentYear AS numeric(22, 7)),
            CAST(@AmountForfeithed AS numeric(22, 7)), CAST(@OtherAdjustment AS numeric(22, 7)), CAST(@Utilised AS numeric(22, 7)), LEFT(@Description, 40))
END
