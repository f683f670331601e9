-- The industrial adjustment allowance recognised as deferred tax assets of a period (Trx_IndustrialAdjustmentAllowance_Deductible): the income it may be set against and the allowance brought forward, entered and utilised.
ALTER PROCEDURE Finproc_Trx_IndustrialAdjustmentAllowance_Deductible_Computation
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @nNetAdjIncome float OUTPUT,
    @nCapitalAllowance float OUTPUT,
    @nIBAUtilised float OUTPUT,
    @nIAAUtilised float OUTPUT,
    @nStatutoryIncome float OUTPUT,
    @nBalanceBF float OUTPUT,
    @cbfHistoricalAdjustment float OUTPUT,
    @cbfCurrentYear float OUTPUT,
    @cbfOtherAdjustment float OUTPUT,
    @cbfAmountForfeithed float OUTPUT,
    @cbfUtilised float OUTPUT,
    @HistoricalAdjustment float OUTPUT,
    @CurrentYear float OUTPUT,
    @OtherAdjustment float OUTPUT,
    @AmountForfeithed float OUTPUT,
    @Utilised float OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @CompanyID int, @PL float, @NDE float, @DD float, @NBI float
    SET @CompanyID = CAST(@sCompanyID AS int)
    -- Adjusted income of the period: profit or loss before tax (Trx_GeneralValue PLBEFORETAX), add back
    -- non-deductible expenses, less double deductions / non-taxable income and the non-business income.
    SELECT @PL = ISNULL(SUM(Amount), 0) FROM Trx_GeneralValue
     WHERE CompanyID = @CompanyID AND Code = 'PLBEFORETAX' AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @NDE = ISNULL(SUM(Amount), 0) FROM Trx_NonDeductableExpensesPD
     WHERE CompanyID = @CompanyID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @DD = ISNULL(SUM(Amount), 0) FROM Trx_DoubleDeductNonTaxPD
     WHERE CompanyID = @CompanyID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @NBI = ISNULL(SUM(IncomeCurrentYear), 0) FROM Trx_NonBusinessIncome
     WHERE CompanyID = @CompanyID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SET @nNetAdjIncome = @PL + @NDE - @DD - @NBI
    -- Capital allowance and industrial building allowance utilised in the period (Trx_CapitalAllowanceSummary).
    SELECT @nCapitalAllowance = ISNULL(SUM(CapitalAllowanceUtilised), 0), @nIBAUtilised = ISNULL(SUM(IBAUtilised), 0)
      FROM Trx_CapitalAllowanceSummary WHERE CompanyID = @CompanyID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    DECLARE @Stored int, @Available float
    SET @Stored = 0
    -- Brought forward from earlier years: what stayed after each year's forfeits, other adjustments and
    -- utilisation; the historical adjustments of earlier periods of this year join it.
    SELECT @nBalanceBF = ISNULL(SUM(ISNULL(HistoricalAdjustment, 0) + ISNULL(CurrentYear, 0) - ISNULL(AmountForfeithed, 0) + ISNULL(OtherAdjustment, 0) - ISNULL(Utilised, 0)), 0)
      FROM Trx_IndustrialAdjustmentAllowance_Deductible WHERE CompanyID = @CompanyID AND CAST(FiscalYear AS int) < CAST(@sYear AS int)
    -- Earlier periods of this year.
    SELECT @cbfHistoricalAdjustment = ISNULL(SUM(HistoricalAdjustment), 0), @cbfCurrentYear = ISNULL(SUM(CurrentYear), 0),
           @cbfOtherAdjustment = ISNULL(SUM(OtherAdjustment), 0), @cbfAmountForfeithed = ISNULL(SUM(AmountForfeithed), 0),
           @cbfUtilised = ISNULL(SUM(Utilised), 0)
      FROM Trx_IndustrialAdjustmentAllowance_Deductible WHERE CompanyID = @CompanyID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)
    SET @nBalanceBF = @nBalanceBF + @cbfHistoricalAdjustment
    -- This period as entered.
    SELECT @Stored = COUNT(*), @HistoricalAdjustment = ISNULL(SUM(HistoricalAdjustment), 0), @CurrentYear = ISNULL(SUM(CurrentYear), 0),
           @OtherAdjustment = ISNULL(SUM(OtherAdjustment), 0), @AmountForfeithed = ISNULL(SUM(AmountForfeithed), 0),
           @Utilised = ISNULL(SUM(Utilised), 0)
      FROM Trx_IndustrialAdjustmentAllowance_Deductible WHERE CompanyID = @CompanyID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    -- The allowance this period can use: balance b/f and this year's allowance and other adjustments, less
    -- forfeits and earlier utilisation.
    SET @Available = @nBalanceBF + @HistoricalAdjustment + @cbfCurrentYear + @CurrentYear + @cbfOtherAdjustment + @OtherAdjustment
                     - @cbfAmountForfeithed - @AmountForfeithed - @cbfUtilised
    IF @Available < 0
        SET @Available = 0.0
    -- Until the period is entered, the allowance proposed for utilisation is what is available,
    -- limited by the statutory income left after capital allowances (never below nothing).
    IF @Stored = 0
    BEGIN
        SET @Utilised = @nNetAdjIncome - @nCapitalAllowance - @nIBAUtilised
        IF @Utilised < 0
            SET @Utilised = 0.0
        IF @Utilised > @Available
            SET @Utilised = @Available
    END
    SET @nIAAUtilised = @Utilised
    SET @nStatutoryIncome = @nNetAdjIncome - @nCapitalAllowance - @nIBAUtilised - @nIAAUtilised
END
