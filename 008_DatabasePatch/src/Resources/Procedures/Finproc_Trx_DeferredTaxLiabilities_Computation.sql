-- The deferred tax liability on capital allowances of a company's year up to a period: @nTempDifference the
-- initial and annual allowances claimed so far on the tax written down value (Trx_TaxWrittenDown, earlier
-- years and the year's periods up to @sPeriod), @nTaxRate the year's average tax rate (M_TaxRate), and
-- @nDeferredTax = difference x rate / 100. The patch runs this script on its own (no create step), so it
-- replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_DeferredTaxLiabilities_Computation') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_DeferredTaxLiabilities_Computation
EXEC('CREATE PROCEDURE Finproc_Trx_DeferredTaxLiabilities_Computation
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @nTempDifference float = NULL OUTPUT,
    @nTaxRate float = NULL OUTPUT,
    @nDeferredTax float = NULL OUTPUT
AS
DECLARE @CoID int
SET @CoID = CAST(@sCompanyID AS int)
SELECT @nTempDifference = ISNULL(SUM(ISNULL(InitialAllowance, 0.0) + ISNULL(AnnualAllowance, 0.0)), 0.0)
FROM Trx_TaxWrittenDown
WHERE CompanyID = @CoID
  AND (FiscalYear < @sYear OR (FiscalYear = @sYear AND (ISNULL(@sPeriod, '''') = '''' OR CAST(FiscalMonth AS int) <= CAST(@sPeriod AS int))))
SELECT @nTaxRate = AverageTaxRate FROM M_TaxRate WHERE CompanyID = @CoID AND FiscalYear = @sYear
SET @nTaxRate = ISNULL(@nTaxRate, 0.0)
SET @nDeferredTax = @nTempDifference * @nTaxRate / 100.0')
