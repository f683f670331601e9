-- The net adjusted income of a business source in a period, against which the utilisation screen
-- sets the capital allowances: profit or loss before tax, add back the non-deductible expenses, less
-- the double deductions / non-taxable income and the non-business income taken out of it (as the
-- business-loss computation reckons adjusted income). It goes back as text, as the screen reads it.
ALTER PROCEDURE Finproc_Trx_AR_UtilisationCA_Computation
(
    @sYear nvarchar(20),
    @sCompanyID nvarchar(20),
    @sPeriod nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @nNetAdjIncomeRtn nvarchar(25) OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @CompanyID int, @PL numeric(22, 7), @NDE numeric(22, 7), @DD numeric(22, 7), @NBI numeric(22, 7)
    SET @CompanyID = CAST(@sCompanyID AS int)
    SELECT @PL = ISNULL(SUM(Amount), 0) FROM Trx_AR_PLBeforeTax WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @NDE = ISNULL(SUM(Amount), 0) FROM Trx_AR_NonDeductableExpensesPD WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @DD = ISNULL(SUM(Amount), 0) FROM Trx_AR_DoubleDeductNonTaxPD WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @NBI = ISNULL(SUM(IncomeCurrentYear), 0) FROM Trx_AR_NonBusinessIncome WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SET @nNetAdjIncomeRtn = CAST(@PL + @NDE - @DD - @NBI AS nvarchar(25))
END
