-- The reinvestment allowance of a period (Trx_ReinvestmentAllowance): the income it may be set against and the allowance brought forward, entered and utilised.
CREATE OR ALTER PROCEDURE Finproc_Trx_ReinvestmentAllowance_Computation
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @nStatutoryIncome float OUTPUT,
    @nBalanceBF float OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @nCapitalAllowance float, @nIBAUtilised float, @cbfHistoricalAdjustment float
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
    -- Capital allowance and industrial building allowance utilised in the period (Trx_CapitalAllowanceSummary).
    SELECT @nCapitalAllowance = ISNULL(SUM(CapitalAllowanceUtilised), 0), @nIBAUtilised = ISNULL(SUM(IBAUtilised), 0)
      FROM Trx_CapitalAllowanceSummary WHERE CompanyID = @CompanyID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    -- Statutory income: adjusted income less the capital and industrial building allowances utilised.
    SET @nStatutoryIncome = @PL + @NDE - @DD - @NBI - @nCapitalAllowance - @nIBAUtilised
    -- Allowance left from earlier years, with this year's earlier historical adjustments.
    SELECT @nBalanceBF = ISNULL(SUM(ISNULL(HistoricalAdjustment, 0) + ISNULL(CurrentYear, 0) - ISNULL(AmountForfeithed, 0) + ISNULL(OtherAdjustment, 0) - ISNULL(Utilised, 0)), 0)
      FROM Trx_ReinvestmentAllowance WHERE CompanyID = @CompanyID AND CAST(FiscalYear AS int) < CAST(@sYear AS int)
    SELECT @cbfHistoricalAdjustment = ISNULL(SUM(HistoricalAdjustment), 0)
      FROM Trx_ReinvestmentAllowance WHERE CompanyID = @CompanyID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)
    SET @nBalanceBF = @nBalanceBF + @cbfHistoricalAdjustment
END
