-- Replaces the heading of an Equity Components item already saved for the company, year and period. The
-- patch runs this script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_EquityComponents_MainUpdate') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_EquityComponents_MainUpdate
EXEC('CREATE PROCEDURE Finproc_Trx_EquityComponents_MainUpdate
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @ItemDescription nvarchar(100),
    @GroupType nvarchar(20),
    @PreviousYearTaxRate float,
    @CurrentYearTaxRate float,
    @LessIncomeComponent float
AS
UPDATE Trx_EquityComponents_Main
SET GroupType = @GroupType, PreviousYearTaxRate = @PreviousYearTaxRate, CurrentYearTaxRate = @CurrentYearTaxRate,
    LessIncomeComponent = @LessIncomeComponent
WHERE ItemDescription = @ItemDescription AND CompanyID = CAST(@CompanyID AS int) AND FiscalYear = @FiscalYear
  AND CAST(FiscalMonth AS int) = CAST(@FiscalMonth AS int)')
