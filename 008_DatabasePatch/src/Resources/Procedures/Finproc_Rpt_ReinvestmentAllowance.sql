CREATE OR ALTER PROCEDURE Finproc_Rpt_ReinvestmentAllowance
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
AS
DECLARE @BalanceBF numeric(22, 7)
SELECT @BalanceBF = ISNULL(SUM(ISNULL(HistoricalAdjustment, 0) + ISNULL(CurrentYear, 0) - ISNULL(AmountForfeithed, 0)
                              - ISNULL(OtherAdjustment, 0) - ISNULL(Utilised, 0)), 0)
FROM Trx_ReinvestmentAllowance WHERE CompanyID = CAST(@sCompanyID AS int) AND FiscalYear < @sYear
SELECT FiscalYear, FiscalMonth, Description, @BalanceBF AS BalanceBF, ISNULL(HistoricalAdjustment, 0) AS HistoricalAdjustment,
    ISNULL(CurrentYear, 0) AS CurrentYear, ISNULL(AmountForfeithed, 0) AS AmountForfeited, ISNULL(OtherAdjustment, 0) AS OtherAdjustment,
    ISNULL(Utilised, 0) AS Utilised,
    @BalanceBF + ISNULL(HistoricalAdjustment, 0) + ISNULL(CurrentYear, 0) - ISNULL(AmountForfeithed, 0) - ISNULL(OtherAdjustment, 0) - ISNULL(Utilised, 0) AS BalanceCF
FROM Trx_ReinvestmentAllowance
WHERE CompanyID = CAST(@sCompanyID AS int) AND FiscalYear = @sYear
  AND (ISNULL(@sPeriod, '') = '' OR CAST(FiscalMonth AS int) <= CAST(@sPeriod AS int))
ORDER BY CAST(FiscalMonth AS int)
