-- Reinvestment allowance of a period (Trx_AR_ReinvestmentAllowance_Deduct): statutory income and the allowance brought forward.
ALTER PROCEDURE Finproc_Trx_AR_ReinvestmentAllowance_Deduct_Computation
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @nStatutoryIncome float OUTPUT,
    @nBalanceBF float OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @CompanyID int, @PL numeric(22, 7), @NDE numeric(22, 7), @DD numeric(22, 7), @NBI numeric(22, 7), @AdjIncome numeric(22, 7)
    SET @CompanyID = CAST(@sCompanyID AS int)
    DECLARE @CA float, @cbfHistoricalAdjustment float
    -- Adjusted income of the period: profit or loss before tax, add back non-deductible expenses,
    -- less double deductions / non-taxable income and the non-business income taken out of it.
    SELECT @PL = ISNULL(SUM(Amount), 0) FROM Trx_AR_PLBeforeTax
     WHERE CompanyID = @CompanyID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int) AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
    SELECT @NDE = ISNULL(SUM(Amount), 0) FROM Trx_AR_NonDeductableExpensesPD
     WHERE CompanyID = @CompanyID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int) AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
    SELECT @DD = ISNULL(SUM(Amount), 0) FROM Trx_AR_DoubleDeductNonTaxPD
     WHERE CompanyID = @CompanyID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int) AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
    SELECT @NBI = ISNULL(SUM(IncomeCurrentYear), 0) FROM Trx_AR_NonBusinessIncome
     WHERE CompanyID = @CompanyID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int) AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
    SET @AdjIncome = @PL + @NDE - @DD - @NBI
    -- Statutory income: adjusted income less the capital and industrial building allowances utilised.
    SELECT @CA = ISNULL(SUM(CapitalAllowanceUtilised), 0) + ISNULL(SUM(IBAUtilised), 0)
      FROM Trx_AR_UtilisationCA WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SET @nStatutoryIncome = @AdjIncome - @CA
    -- Reinvestment allowance left from earlier years, with this year's earlier historical adjustments.
    SELECT @nBalanceBF = ISNULL(SUM(ISNULL(HistoricalAdjustment, 0) + ISNULL(CurrentYear, 0) - ISNULL(AmountForfeithed, 0) - ISNULL(Utilised, 0)), 0)
      FROM Trx_AR_ReinvestmentAllowance_Deduct WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND CAST(FiscalYear AS int) < CAST(@sYear AS int)
    SELECT @cbfHistoricalAdjustment = ISNULL(SUM(HistoricalAdjustment), 0)
      FROM Trx_AR_ReinvestmentAllowance_Deduct WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)
    SET @nBalanceBF = @nBalanceBF + @cbfHistoricalAdjustment
END
