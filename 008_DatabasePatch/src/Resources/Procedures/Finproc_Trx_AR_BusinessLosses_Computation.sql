-- Business losses of a period (Trx_AR_BusinessLoss): losses brought forward, the losses available and the part set off against the aggregate income.
ALTER PROCEDURE Finproc_Trx_AR_BusinessLosses_Computation
(
    @sYear nvarchar(20),
    @sCompanyID nvarchar(20),
    @sPeriod nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @nAggregate numeric(22, 7) OUTPUT,
    @nChargeable numeric(22, 7) OUTPUT,
    @nBalanceBF numeric(22, 7) OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @CompanyID int, @PL numeric(22, 7), @NDE numeric(22, 7), @DD numeric(22, 7), @NBI numeric(22, 7), @AdjIncome numeric(22, 7)
    SET @CompanyID = CAST(@sCompanyID AS int)
    DECLARE @HistAdj numeric(22, 7), @Forfeited numeric(22, 7), @CA numeric(22, 7), @AggregateIncome numeric(22, 7)
    -- Adjusted income: profit or loss before tax, add back non-deductible expenses, less double
    -- deductions / non-taxable income and the non-business income taken out of it.
    SELECT @PL = ISNULL(SUM(Amount), 0) FROM Trx_AR_PLBeforeTax WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @NDE = ISNULL(SUM(Amount), 0) FROM Trx_AR_NonDeductableExpensesPD WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @DD = ISNULL(SUM(Amount), 0) FROM Trx_AR_DoubleDeductNonTaxPD WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @NBI = ISNULL(SUM(IncomeCurrentYear), 0) FROM Trx_AR_NonBusinessIncome WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SET @AdjIncome = @PL + @NDE - @DD - @NBI
    -- Losses brought forward: the losses and forfeits entered for every earlier period.
    SELECT @nBalanceBF = ISNULL(SUM(CASE WHEN Code = 'BUSSINESSFORFEITED' THEN -Amount ELSE Amount END), 0)
      FROM Trx_AR_BusinessLoss WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND (CAST(FiscalYear AS int) < CAST(@sYear AS int) OR (FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)))
    SELECT @HistAdj = ISNULL(SUM(Amount), 0) FROM Trx_AR_BusinessLoss WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int) AND Code = 'BUSINESSLOSSESS'
    SELECT @Forfeited = ISNULL(SUM(Amount), 0) FROM Trx_AR_BusinessLoss WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int) AND Code = 'BUSSINESSFORFEITED'
    -- Losses available: brought forward, adjusted and forfeited this period, and this period's adjusted loss.
    SET @nAggregate = @nBalanceBF + @HistAdj - @Forfeited
    IF @AdjIncome < 0
        SET @nAggregate = @nAggregate - @AdjIncome
    -- Aggregate income: statutory business income (after capital and industrial building allowances) and non-business income.
    SELECT @CA = ISNULL(SUM(CapitalAllowanceUtilised), 0) + ISNULL(SUM(IBAUtilised), 0) FROM Trx_AR_UtilisationCA WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SET @AggregateIncome = @AdjIncome - @CA
    IF @AggregateIncome < 0
        SET @AggregateIncome = 0.0
    SET @AggregateIncome = @AggregateIncome + @NBI
    -- The losses set off are limited by the aggregate income; they come back negative so that the
    -- balance carried forward is the losses available plus this figure.
    IF @nAggregate <= 0
        SET @nChargeable = 0.0
    ELSE IF @nAggregate < @AggregateIncome
        SET @nChargeable = -@nAggregate
    ELSE
        SET @nChargeable = -@AggregateIncome
END
