-- The period before @FiscalMonth of @FiscalYear: the latest period of the company that comes before it,
-- the last period of the previous year for the first period of a year (NULLs when there is none),
-- which the screens read the balances brought forward from. The patch runs this script on its own (no
-- create step), so it replaces the procedure whole.
CREATE OR ALTER PROCEDURE Movement_prevFiscalPeriod
(
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @FiscalYearRtn nvarchar(20) OUTPUT,
    @FiscalMonthRtn nvarchar(20) OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    SET @FiscalYearRtn = NULL
    SET @FiscalMonthRtn = NULL
    SELECT TOP 1 @FiscalYearRtn = FiscalYear, @FiscalMonthRtn = FiscalMonth FROM M_Period
     WHERE CompanyID = CAST(@CompanyID AS int)
       AND (CAST(FiscalYear AS int) < CAST(@FiscalYear AS int) OR (FiscalYear = @FiscalYear AND CAST(FiscalMonth AS int) < CAST(@FiscalMonth AS int)))
     ORDER BY CAST(FiscalYear AS int) DESC, CAST(FiscalMonth AS int) DESC
END
