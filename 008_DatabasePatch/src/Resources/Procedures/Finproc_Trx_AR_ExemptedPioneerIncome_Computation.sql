-- Adjusted income of the pioneer business of a period, on which the exempt share is computed (an adjusted loss belongs to the pioneer losses and leaves nothing to exempt).
ALTER PROCEDURE Finproc_Trx_AR_ExemptedPioneerIncome_Computation
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @nAdjustedIncome float OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @CompanyID int, @PL numeric(22, 7), @NDE numeric(22, 7), @DD numeric(22, 7), @NBI numeric(22, 7), @AdjIncome numeric(22, 7)
    SET @CompanyID = CAST(@sCompanyID AS int)
    -- Adjusted income: profit or loss before tax, add back non-deductible expenses, less double
    -- deductions / non-taxable income and the non-business income taken out of it.
    SELECT @PL = ISNULL(SUM(Amount), 0) FROM Trx_AR_PLBeforeTax WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @NDE = ISNULL(SUM(Amount), 0) FROM Trx_AR_NonDeductableExpensesPD WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @DD = ISNULL(SUM(Amount), 0) FROM Trx_AR_DoubleDeductNonTaxPD WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @NBI = ISNULL(SUM(IncomeCurrentYear), 0) FROM Trx_AR_NonBusinessIncome WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SET @AdjIncome = @PL + @NDE - @DD - @NBI
    IF @AdjIncome < 0
        SET @nAdjustedIncome = 0.0
    ELSE
        SET @nAdjustedIncome = @AdjIncome
END
