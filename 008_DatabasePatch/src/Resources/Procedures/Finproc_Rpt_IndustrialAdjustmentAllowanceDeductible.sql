-- Summary of the industrial adjustment allowance recognised as deferred tax assets (Trx_IndustrialAdjustmentAllowance_Deductible): brought forward from the years before
-- (adjustments, the year's allowance and other adjustments, less what was forfeited and utilised), each period's
-- movement, and the balance carried forward after it.
ALTER PROCEDURE Finproc_Rpt_IndustrialAdjustmentAllowanceDeductible
(
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @BalanceBF numeric(22, 7)
    SELECT @BalanceBF = ISNULL(SUM(ISNULL(HistoricalAdjustment, 0) + ISNULL(CurrentYear, 0) - ISNULL(AmountForfeithed, 0)
                                  + ISNULL(OtherAdjustment, 0) - ISNULL(Utilised, 0)), 0)
      FROM Trx_IndustrialAdjustmentAllowance_Deductible WHERE CompanyID = CAST(@sCompanyID AS int) AND FiscalYear < @sYear
    SELECT FiscalYear, FiscalMonth, Description, @BalanceBF AS BalanceBF, ISNULL(HistoricalAdjustment, 0) AS HistoricalAdjustment,
        ISNULL(CurrentYear, 0) AS CurrentYear, ISNULL(AmountForfeithed, 0) AS AmountForfeited, ISNULL(OtherAdjustment, 0) AS OtherAdjustment,
        ISNULL(Utilised, 0) AS Utilised,
        @BalanceBF + (SELECT ISNULL(SUM(ISNULL(B.HistoricalAdjustment, 0) + ISNULL(B.CurrentYear, 0) - ISNULL(B.AmountForfeithed, 0)
                                       + ISNULL(B.OtherAdjustment, 0) - ISNULL(B.Utilised, 0)), 0)
                        FROM Trx_IndustrialAdjustmentAllowance_Deductible B WHERE B.CompanyID = A.CompanyID AND B.FiscalYear = A.FiscalYear
                         AND CAST(B.FiscalMonth AS int) <= CAST(A.FiscalMonth AS int)) AS BalanceCF
      FROM Trx_IndustrialAdjustmentAllowance_Deductible A
     WHERE A.CompanyID = CAST(@sCompanyID AS int) AND A.FiscalYear = @sYear
       AND (ISNULL(@sPeriod, '') = '' OR CAST(A.FiscalMonth AS int) <= CAST(@sPeriod AS int))
     ORDER BY CAST(A.FiscalMonth AS int)
END
