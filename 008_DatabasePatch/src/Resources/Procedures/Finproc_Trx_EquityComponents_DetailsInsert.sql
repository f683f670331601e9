-- Saves one line (CodeType HA for the historical adjustment, CF for the carried-forward balance) of an
-- Equity Components item: carrying amount, tax base and tax rate. The heading row of the item must exist.
-- The patch runs this script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_EquityComponents_DetailsInsert') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_EquityComponents_DetailsInsert
EXEC('CREATE PROCEDURE Finproc_Trx_EquityComponents_DetailsInsert
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @ItemDescription nvarchar(100),
    @CodeType nvarchar(20),
    @TaxBase float,
    @TaxRate float,
    @CarryAmount float
AS
INSERT INTO Trx_EquityComponents_Details (ItemDescription, CompanyID, FiscalYear, FiscalMonth, CodeType,
    TaxBase, TaxRate, CarryAmount)
VALUES (@ItemDescription, CAST(@CompanyID AS int), @FiscalYear, @FiscalMonth, @CodeType,
    @TaxBase, @TaxRate, @CarryAmount)')
