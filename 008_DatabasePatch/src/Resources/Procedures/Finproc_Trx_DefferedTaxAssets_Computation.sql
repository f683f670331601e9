-- The Deferred Tax Assets screen's figures for a company's period: the historical adjustment and current
-- amount saved for the period, @BfCurrentAmount the current amounts of the year's earlier periods, and
-- @BalanceBf the balance before the year (historical adjustments and current amounts of earlier years) plus
-- the historical adjustments of the year's earlier periods. Each is 0 when nothing is saved. The patch runs
-- this script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_DefferedTaxAssets_Computation') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_DefferedTaxAssets_Computation
EXEC('CREATE PROCEDURE Finproc_Trx_DefferedTaxAssets_Computation
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @HistoricalAdjustment float = NULL OUTPUT,
    @CurrentAmount float = NULL OUTPUT,
    @BfCurrentAmount float = NULL OUTPUT,
    @BalanceBf float = NULL OUTPUT
AS
DECLARE @CoID int
DECLARE @Period int
SET @CoID = CAST(@sCompanyID AS int)
SET @Period = CAST(@sPeriod AS int)
SELECT @HistoricalAdjustment = ISNULL(SUM(CASE WHEN FiscalYear = @sYear AND CAST(FiscalMonth AS int) = @Period THEN HistoricalAdjustment ELSE 0.0 END), 0.0),
       @CurrentAmount = ISNULL(SUM(CASE WHEN FiscalYear = @sYear AND CAST(FiscalMonth AS int) = @Period THEN CurrentAmount ELSE 0.0 END), 0.0),
       @BfCurrentAmount = ISNULL(SUM(CASE WHEN FiscalYear = @sYear AND CAST(FiscalMonth AS int) < @Period THEN CurrentAmount ELSE 0.0 END), 0.0),
       @BalanceBf = ISNULL(SUM(CASE WHEN FiscalYear < @sYear THEN ISNULL(HistoricalAdjustment, 0.0) + ISNULL(CurrentAmount, 0.0)
                                    WHEN CAST(FiscalMonth AS int) < @Period THEN ISNULL(HistoricalAdjustment, 0.0)
                                    ELSE 0.0 END), 0.0)
FROM Trx_DefferedTaxAssets
WHERE CompanyID = @CoID AND (FiscalYear < @sYear OR (FiscalYear = @sYear AND CAST(FiscalMonth AS int) <= @Period))')
