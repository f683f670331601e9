-- Replaces the HA or CF line of an Equity Components item for the company, year and period. The patch runs
-- this script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_EquityComponents_DetailsUpdate') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_EquityComponents_DetailsUpdate
EXEC('CREATE PROCEDURE Finproc_Trx_EquityComponents_DetailsUpdate
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @ItemDescription nvarchar(100),
    @CodeType nvarchar(20),
    @TaxBase float,
    @TaxRate float,
    @CarryAmount float
AS
UPDATE Trx_EquityComponents_Details
SET TaxBase = @TaxBase, TaxRate = @TaxRate, CarryAmount = @CarryAmount
WHERE ItemDescription = @ItemDescription AND CompanyID = CAST(@CompanyID AS int) AND FiscalYear = @FiscalYear
  AND CAST(FiscalMonth AS int) = CAST(@FiscalMonth AS int) AND CodeType = @CodeType')
