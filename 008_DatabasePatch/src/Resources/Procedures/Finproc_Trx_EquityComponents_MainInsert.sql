-- Saves the heading of an Equity Components item for the company, year and period: its income component
-- group, the previous and current years' tax rates and the income component deducted. The patch runs this
-- script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_EquityComponents_MainInsert') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_EquityComponents_MainInsert
EXEC('CREATE PROCEDURE Finproc_Trx_EquityComponents_MainInsert
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @ItemDescription nvarchar(100),
    @GroupType nvarchar(20),
    @PreviousYearTaxRate float,
    @CurrentYearTaxRate float,
    @LessIncomeComponent float
AS
INSERT INTO Trx_EquityComponents_Main (ItemDescription, CompanyID, FiscalYear, FiscalMonth, GroupType,
    PreviousYearTaxRate, CurrentYearTaxRate, LessIncomeComponent)
VALUES (@ItemDescription, CAST(@CompanyID AS int), @FiscalYear, @FiscalMonth, @GroupType,
    @PreviousYearTaxRate, @CurrentYearTaxRate, @LessIncomeComponent)')
