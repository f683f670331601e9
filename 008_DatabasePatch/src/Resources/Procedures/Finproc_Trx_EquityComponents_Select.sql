-- The brought-forward figures of an Equity Components item for the period asked for: the carrying amount,
-- tax base and tax rate of its latest carried-forward (CF) line before that period (earlier periods of the
-- year, else earlier years), and the income component of that same heading. Each is 0 when the item has no
-- earlier balance. The patch runs this script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_EquityComponents_Select') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_EquityComponents_Select
EXEC('CREATE PROCEDURE Finproc_Trx_EquityComponents_Select
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @ItemDescription nvarchar(100),
    @bfCarryAmount float = NULL OUTPUT,
    @bfTaxBase float = NULL OUTPUT,
    @bfTaxRate float = NULL OUTPUT,
    @bfIncomeComponent float = NULL OUTPUT
AS
SET @bfCarryAmount = NULL
SET @bfTaxBase = NULL
SET @bfTaxRate = NULL
SET @bfIncomeComponent = NULL
SELECT TOP 1 @bfCarryAmount = D.CarryAmount, @bfTaxBase = D.TaxBase, @bfTaxRate = D.TaxRate,
    @bfIncomeComponent = M.LessIncomeComponent
FROM Trx_EquityComponents_Details D
    INNER JOIN Trx_EquityComponents_Main M ON M.ItemDescription = D.ItemDescription AND M.CompanyID = D.CompanyID
        AND M.FiscalYear = D.FiscalYear AND M.FiscalMonth = D.FiscalMonth
WHERE D.CompanyID = CAST(@CompanyID AS int) AND D.ItemDescription = @ItemDescription AND D.CodeType = ''CF''
  AND (D.FiscalYear < @FiscalYear OR (D.FiscalYear = @FiscalYear AND CAST(D.FiscalMonth AS int) < CAST(@FiscalMonth AS int)))
ORDER BY D.FiscalYear DESC, CAST(D.FiscalMonth AS int) DESC
SET @bfCarryAmount = ISNULL(@bfCarryAmount, 0.0)
SET @bfTaxBase = ISNULL(@bfTaxBase, 0.0)
SET @bfTaxRate = ISNULL(@bfTaxRate, 0.0)
SET @bfIncomeComponent = ISNULL(@bfIncomeComponent, 0.0)')
