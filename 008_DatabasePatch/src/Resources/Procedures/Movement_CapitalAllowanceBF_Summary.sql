-- The capital allowances brought forward into a period for the capital allowance summary: what every
-- earlier period of the company left unabsorbed (historical adjustment, net balancing allowance, initial
-- and annual allowance and other adjustments, less the allowances forfeited and utilised). The year-end
-- rows (period 99) are no movement of their own and are left out. The patch runs this script on its own
-- (no create step), so it replaces the procedure whole.
CREATE OR ALTER PROCEDURE Movement_CapitalAllowanceBF_Summary
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @TotalBF float OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    SELECT @TotalBF = ISNULL(SUM(ISNULL(HistoricalAdjustment, 0) + ISNULL(NetBalancingAllowance, 0) + ISNULL(InitialAllowance, 0)
                                 + ISNULL(AnnualAllowance, 0) + ISNULL(OtherAdjustment, 0) - ISNULL(CapitalAllowanceForfeithed, 0)
                                 - ISNULL(CapitalAllowanceUtilised, 0) - ISNULL(IBAUtilised, 0)), 0)
    FROM Trx_CapitalAllowanceSummary
    WHERE CompanyID = CAST(@sCompanyID AS int) AND CAST(FiscalMonth AS int) <> 99
      AND (CAST(FiscalYear AS int) < CAST(@sYear AS int) OR (FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)))
END
