-- The financial year before @FiscalYear: the latest year of the company's periods that comes before it
-- (NULL when the company has none), which the screens read brought-forward balances from. The patch runs
-- this script on its own (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Movement_prevFiscalYear') IS NOT NULL
    DROP PROCEDURE Movement_prevFiscalYear
EXEC('CREATE PROCEDURE Movement_prevFiscalYear
(
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @CompanyIDRtn nvarchar(20) OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    SELECT @CompanyIDRtn = MAX(FiscalYear) FROM M_Period
    WHERE CompanyID = CAST(@CompanyID AS int) AND FiscalYear < @FiscalYear
END')
