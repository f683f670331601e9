-- The net adjusted income the Capital Allowance Summary screen offsets allowances against: for the company's
-- year up to the period asked for, the Profit/(Loss) Before Taxation (Trx_GeneralValue PLBEFORETAX)
-- + non-deductible expenses (permanent differences) - double deductions - non-business income of the
-- current year. The patch runs this script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_CapitalAllowanceSummary_Computation') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_CapitalAllowanceSummary_Computation
EXEC('CREATE PROCEDURE Finproc_Trx_CapitalAllowanceSummary_Computation
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @nNetAdjIncomeRtn nvarchar(25) = NULL OUTPUT
AS
DECLARE @CoID int
DECLARE @Period int
DECLARE @PL numeric(22, 7)
DECLARE @NDE numeric(22, 7)
DECLARE @DD numeric(22, 7)
DECLARE @NBI numeric(22, 7)
SET @CoID = CAST(@sCompanyID AS int)
SET @Period = CAST(@sPeriod AS int)
SELECT @PL = ISNULL(SUM(Amount), 0.0) FROM Trx_GeneralValue
WHERE CompanyId = @CoID AND FiscalYear = @sYear AND Code = ''PLBEFORETAX'' AND CAST(FiscalMonth AS int) <= @Period
SELECT @NDE = ISNULL(SUM(Amount), 0.0) FROM Trx_NonDeductableExpensesPD
WHERE CompanyID = @CoID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) <= @Period
SELECT @DD = ISNULL(SUM(Amount), 0.0) FROM Trx_DoubleDeductNonTaxPD
WHERE CompanyID = @CoID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) <= @Period
SELECT @NBI = ISNULL(SUM(IncomeCurrentYear), 0.0) FROM Trx_NonBusinessIncome
WHERE CompanyID = @CoID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) <= @Period
SET @nNetAdjIncomeRtn = CAST(@PL + @NDE - @DD - @NBI AS nvarchar(25))')
