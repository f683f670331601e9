-- Replaces the amount and description of a general-value figure already saved under its code for the
-- company, year and period (the screens' FiscalMonth may come as "1" or "01", so the period compares as a
-- number). The patch runs this script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_GeneralValueUpdate') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_GeneralValueUpdate
EXEC('CREATE PROCEDURE Finproc_Trx_GeneralValueUpdate
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Code nvarchar(20),
    @Description nvarchar(100),
    @Amount nvarchar(25)
AS
UPDATE Trx_GeneralValue
SET Description = @Description, Amount = CAST(ISNULL(NULLIF(@Amount, ''''), ''0'') AS numeric(22, 7))
WHERE CompanyId = CAST(@CompanyID AS int) AND FiscalYear = @FiscalYear
  AND CAST(FiscalMonth AS int) = CAST(@FiscalMonth AS int) AND Code = @Code')
