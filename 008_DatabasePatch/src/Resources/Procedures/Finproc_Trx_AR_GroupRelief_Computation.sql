-- Adjusted income or loss of a business source over the whole year, the figure group relief is surrendered from or claimed against.
ALTER PROCEDURE Finproc_Trx_AR_GroupRelief_Computation
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @nAdjIncomeLosses nvarchar(25) OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @CompanyID int, @PL numeric(22, 7), @NDE numeric(22, 7), @DD numeric(22, 7), @NBI numeric(22, 7), @AdjIncome numeric(22, 7)
    SET @CompanyID = CAST(@sCompanyID AS int)
    -- Adjusted income: profit or loss before tax, add back non-deductible expenses, less double
    -- deductions / non-taxable income and the non-business income taken out of it.
    SELECT @PL = ISNULL(SUM(Amount), 0) FROM Trx_AR_PLBeforeTax WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear
    SELECT @NDE = ISNULL(SUM(Amount), 0) FROM Trx_AR_NonDeductableExpensesPD WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear
    SELECT @DD = ISNULL(SUM(Amount), 0) FROM Trx_AR_DoubleDeductNonTaxPD WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear
    SELECT @NBI = ISNULL(SUM(IncomeCurrentYear), 0) FROM Trx_AR_NonBusinessIncome WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear
    SET @AdjIncome = @PL + @NDE - @DD - @NBI
    SET @nAdjIncomeLosses = CAST(@AdjIncome AS nvarchar(25))
END
