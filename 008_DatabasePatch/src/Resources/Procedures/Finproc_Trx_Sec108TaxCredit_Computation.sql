-- The Section 108 account of a company for a period: tax credits arise from the tax charged on its income
-- (provision for taxation, Trx_UnderOverProvision PROVISIONTAXATION, and under/(over) provisions,
-- Trx_GeneralValue UNDEROVER) and are used by franking dividends (Trx_GeneralValue SEC108).
-- @nBalanceBF: credits less credits used before the period; @nTaxCredit and @nUtilised: those of the period;
-- @nBalanceCF = @nBalanceBF + @nTaxCredit - @nUtilised. The patch runs this script on its own (no create
-- step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_Sec108TaxCredit_Computation') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_Sec108TaxCredit_Computation
EXEC('CREATE PROCEDURE Finproc_Trx_Sec108TaxCredit_Computation
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @nBalanceBF nvarchar(25) = NULL OUTPUT,
    @nTaxCredit nvarchar(25) = NULL OUTPUT,
    @nUtilised nvarchar(25) = NULL OUTPUT,
    @nBalanceCF nvarchar(25) = NULL OUTPUT
AS
DECLARE @CoID int
DECLARE @Period int
DECLARE @BF numeric(22, 7)
DECLARE @Credit numeric(22, 7)
DECLARE @Used numeric(22, 7)
SET @CoID = CAST(@sCompanyID AS int)
SET @Period = CAST(@sPeriod AS int)
SELECT @BF = ISNULL(SUM(CASE WHEN X.FiscalYear < @sYear OR X.FiscalMonth < @Period THEN X.Amount ELSE 0.0 END), 0.0),
       @Credit = ISNULL(SUM(CASE WHEN X.FiscalYear = @sYear AND X.FiscalMonth = @Period AND X.Amount > 0.0 THEN X.Amount ELSE 0.0 END), 0.0),
       @Used = ISNULL(SUM(CASE WHEN X.FiscalYear = @sYear AND X.FiscalMonth = @Period AND X.Amount < 0.0 THEN -X.Amount ELSE 0.0 END), 0.0)
FROM (SELECT FiscalYear, CAST(FiscalMonth AS int) AS FiscalMonth, ISNULL(Amount, 0.0) AS Amount FROM Trx_UnderOverProvision
      WHERE CompanyID = @CoID AND GroupType = ''PROVISIONTAXATION''
      UNION ALL
      SELECT FiscalYear, CAST(FiscalMonth AS int), ISNULL(Amount, 0.0) FROM Trx_GeneralValue
      WHERE CompanyId = @CoID AND Code = ''UNDEROVER''
      UNION ALL
      SELECT FiscalYear, CAST(FiscalMonth AS int), -ISNULL(Amount, 0.0) FROM Trx_GeneralValue
      WHERE CompanyId = @CoID AND Code = ''SEC108'') X
WHERE X.FiscalYear < @sYear OR (X.FiscalYear = @sYear AND X.FiscalMonth <= @Period)
SET @nBalanceBF = CAST(@BF AS nvarchar(25))
SET @nTaxCredit = CAST(@Credit AS nvarchar(25))
SET @nUtilised = CAST(@Used AS nvarchar(25))
SET @nBalanceCF = CAST(@BF + @Credit - @Used AS nvarchar(25))')
