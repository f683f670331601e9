-- Saves the investment tax allowance of one period again (Trx_InvestmentTaxAllowance); the amounts come as text from the screen.
CREATE OR ALTER PROCEDURE Finproc_Trx_InvestmentTaxAllowanceUpdate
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
    UPDATE Trx_InvestmentTaxAllowance SET HistoricalAdjustment = CAST(@HistoricalAdjustment AS numeric(22, 7)), CurrentYear = CAST(@CurrentYear AS numeric(22, 7)),
           AmountForfeithed = CAST(@AmountForfeithed AS numeric(22, 7)), OtherAdjustment = CAST(@OtherAdjustment AS numeric(22, 7)),
           Utilised = CAST(@Utilised AS numeric(22, 7)), Description = @Description
    WHERE CompanyID = CAST(@CompanyID AS int) AND FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) = @FiscalMonth
END
