-- Industrial adjustment allowance of a period (Trx_AR_IndustrialAdjustmentAllowance): statutory income and the allowance brought forward, entered and utilised.
ALTER PROCEDURE Finproc_Trx_AR_IndustrialAdjustmentAllowance_Computation
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @nNetAdjIncome float OUTPUT,
    @nCapitalAllowance float OUTPUT,
    @nIBAUtilised float OUTPUT,
    @nIAAUtilised float OUTPUT,
    @nStatutoryIncome float OUTPUT,
    @nBalanceBF float OUTPUT,
    @cbfHistoricalAdjustment float OUTPUT,
    @cbfCurrentYear float OUTPUT,
    @cbfAmountForfeithed float OUTPUT,
    @cbfUtilised float OUTPUT,
    @HistoricalAdjustment float OUTPUT,
    @CurrentYear float OUTPUT,
    @AmountForfeithed float OUTPUT,
    @Utilised float OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @CompanyID int, @AdjIncome numeric(22, 7)
    SET @CompanyID = CAST(@sCompanyID AS int)
    -- Adjusted income of the source for the year to the period, as the computation of chargeable income reckons it.
    EXEC Finproc_Rpt_AR_ComputationAdjustedIncome @sYear, @sPeriod, @sCompanyID, @Fin_AR_BizSource_Code, 0, @AdjIncome OUTPUT
    SET @nNetAdjIncome = @AdjIncome
    -- Capital allowance and industrial building allowance utilised in the year to the period.
    SELECT @nCapitalAllowance = ISNULL(SUM(CapitalAllowanceUtilised), 0), @nIBAUtilised = ISNULL(SUM(IBAUtilised), 0)
      FROM Trx_AR_UtilisationCA WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) <= CAST(@sPeriod AS int)
    DECLARE @Stored int, @Available float
    SET @Stored = 0
    -- Brought forward from earlier years: what stayed after each year's forfeits and utilisation;
    -- the historical adjustments of earlier periods of this year join it.
    SELECT @nBalanceBF = ISNULL(SUM(ISNULL(HistoricalAdjustment, 0) + ISNULL(CurrentYear, 0) - ISNULL(AmountForfeithed, 0) - ISNULL(Utilised, 0)), 0)
      FROM Trx_AR_IndustrialAdjustmentAllowance WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND CAST(FiscalYear AS int) < CAST(@sYear AS int)
    -- Earlier periods of this year.
    SELECT @cbfHistoricalAdjustment = ISNULL(SUM(HistoricalAdjustment), 0), @cbfCurrentYear = ISNULL(SUM(CurrentYear), 0),
           @cbfAmountForfeithed = ISNULL(SUM(AmountForfeithed), 0), @cbfUtilised = ISNULL(SUM(Utilised), 0)
      FROM Trx_AR_IndustrialAdjustmentAllowance WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)
    SET @nBalanceBF = @nBalanceBF + @cbfHistoricalAdjustment
    -- This period as entered.
    SELECT @Stored = COUNT(*), @HistoricalAdjustment = ISNULL(SUM(HistoricalAdjustment), 0), @CurrentYear = ISNULL(SUM(CurrentYear), 0),
           @AmountForfeithed = ISNULL(SUM(AmountForfeithed), 0), @Utilised = ISNULL(SUM(Utilised), 0)
      FROM Trx_AR_IndustrialAdjustmentAllowance WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    -- The allowance this period can use: balance b/f and this year's allowance less forfeits and earlier utilisation.
    SET @Available = @nBalanceBF + @HistoricalAdjustment + @cbfCurrentYear + @CurrentYear - @cbfAmountForfeithed - @AmountForfeithed - @cbfUtilised
    IF @Available < 0
        SET @Available = 0.0
    -- Until the period is entered, the allowance proposed for utilisation is what is available,
    -- limited by the statutory income left after capital allowances and after what the earlier
    -- periods of the year utilised (never below nothing).
    IF @Stored = 0
    BEGIN
        SET @Utilised = @nNetAdjIncome - @nCapitalAllowance - @nIBAUtilised - @cbfUtilised
        IF @Utilised < 0
            SET @Utilised = 0.0
        IF @Utilised > @Available
            SET @Utilised = @Available
    END
    SET @nIAAUtilised = @Utilised
    SET @nStatutoryIncome = @nNetAdjIncome - @nCapitalAllowance - @nIBAUtilised - @cbfUtilised - @nIAAUtilised
END
