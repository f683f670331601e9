-- Deferred tax assets not recognised of a period: this period as entered, this year's earlier amounts and the balance brought forward.
ALTER PROCEDURE Finproc_Trx_AR_DefferedTaxAssetsNotRecog_Computation
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @HistoricalAdjustment float OUTPUT,
    @CurrentAmount float OUTPUT,
    @BfCurrentAmount float OUTPUT,
    @BalanceBf float OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @CompanyID int, @EarlierAdjustment float
    SET @CompanyID = CAST(@sCompanyID AS int)
    SELECT @HistoricalAdjustment = ISNULL(SUM(HistoricalAdjustment), 0), @CurrentAmount = ISNULL(SUM(CurrentAmount), 0)
      FROM Trx_AR_DefferedTaxAssetsNotRecog WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @BfCurrentAmount = ISNULL(SUM(CurrentAmount), 0), @EarlierAdjustment = ISNULL(SUM(HistoricalAdjustment), 0)
      FROM Trx_AR_DefferedTaxAssetsNotRecog WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)
    -- Earlier years in full, with this year's earlier historical adjustments.
    SELECT @BalanceBf = ISNULL(SUM(ISNULL(HistoricalAdjustment, 0) + ISNULL(CurrentAmount, 0)), 0)
      FROM Trx_AR_DefferedTaxAssetsNotRecog WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND CAST(FiscalYear AS int) < CAST(@sYear AS int)
    SET @BalanceBf = @BalanceBf + @EarlierAdjustment
END
