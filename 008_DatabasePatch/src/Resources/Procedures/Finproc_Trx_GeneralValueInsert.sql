-- Saves one figure of a general-value screen (Profit/(Loss) Before Taxation, Business Losses, Business
-- forfeited, Current Tax Liabilities, Under/Over Provision) under its code for the company, year and period.
-- The screens send the amount as a number or as text; it is stored as a number. The patch runs this script
-- on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_GeneralValueInsert') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_GeneralValueInsert
EXEC('CREATE PROCEDURE Finproc_Trx_GeneralValueInsert
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Code nvarchar(20),
    @Description nvarchar(100),
    @Amount nvarchar(25)
AS
INSERT INTO Trx_GeneralValue (CompanyId, FiscalYear, FiscalMonth, Code, Description, Amount)
VALUES (CAST(@CompanyID AS int), @FiscalYear, @FiscalMonth, @Code, @Description,
    CAST(ISNULL(NULLIF(@Amount, ''''), ''0'') AS numeric(22, 7)))')
