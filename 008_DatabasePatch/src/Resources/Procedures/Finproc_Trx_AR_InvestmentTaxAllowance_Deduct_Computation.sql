-- Investment tax allowance of a period (Trx_AR_InvestmentTaxAllowance_Deduct): the statutory income it may be set against and the allowance brought forward, entered and utilised.
ALTER PROCEDURE Finproc_Trx_AR_InvestmentTaxAllowance_Deduct_Computation
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @nComputedAmount float OUTPUT,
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
    DECLARE @CA float
    -- Adjusted income of the source for the year to the period, as the computation of chargeable income reckons it.
    EXEC Finproc_Rpt_AR_ComputationAdjustedIncome @sYear, @sPeriod, @sCompanyID, @Fin_AR_BizSource_Code, 0, @AdjIncome OUTPUT
    SELECT @CA = ISNULL(SUM(CapitalAllowanceUtilised), 0) + ISNULL(SUM(IBAUtilised), 0)
      FROM Trx_AR_UtilisationCA WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) <= CAST(@sPeriod AS int)
    DECLARE @Stored int, @Available float
    SET @Stored = 0
    -- Brought forward from earlier years: what stayed after each year's forfeits and utilisation;
    -- the historical adjustments of earlier periods of this year join it.
    SELECT @nBalanceBF = ISNULL(SUM(ISNULL(HistoricalAdjustment, 0) + ISNULL(CurrentYear, 0) - ISNULL(AmountForfeithed, 0) - ISNULL(Utilised, 0)), 0)
      FROM Trx_AR_InvestmentTaxAllowance_Deduct WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND CAST(FiscalYear AS int) < CAST(@sYear AS int)
    -- Earlier periods of this year.
    SELECT @cbfHistoricalAdjustment = ISNULL(SUM(HistoricalAdjustment), 0), @cbfCurrentYear = ISNULL(SUM(CurrentYear), 0),
           @cbfAmountForfeithed = ISNULL(SUM(AmountForfeithed), 0), @cbfUtilised = ISNULL(SUM(Utilised), 0)
      FROM Trx_AR_InvestmentTaxAllowance_Deduct WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)
    SET @nBalanceBF = @nBalanceBF + @cbfHistoricalAdjustment
    -- This period as entered.
    SELECT @Stored = COUNT(*), @HistoricalAdjustment = ISNULL(SUM(HistoricalAdjustment), 0), @CurrentYear = ISNULL(SUM(CurrentYear), 0),
           @AmountForfeithed = ISNULL(SUM(AmountForfeithed), 0), @Utilised = ISNULL(SUM(Utilised), 0)
      FROM Trx_AR_InvestmentTaxAllowance_Deduct WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    -- The allowance this period can use: balance b/f and this year's allowance less forfeits and earlier utilisation.
    SET @Available = @nBalanceBF + @HistoricalAdjustment + @cbfCurrentYear + @CurrentYear - @cbfAmountForfeithed - @AmountForfeithed - @cbfUtilised
    IF @Available < 0
        SET @Available = 0.0
    -- The statutory income the allowance may be set against.
    SET @nComputedAmount = @AdjIncome - @CA
    IF @nComputedAmount < 0
        SET @nComputedAmount = 0.0
    -- Until the period is entered, the utilisation proposed is what is available, limited by that income
    -- less what the earlier periods of the year utilised.
    IF @Stored = 0
    BEGIN
        SET @Utilised = @nComputedAmount - @cbfUtilised
        IF @Utilised < 0
            SET @Utilised = 0.0
        IF @Utilised > @Available
            SET @Utilised = @Available
    END
END
