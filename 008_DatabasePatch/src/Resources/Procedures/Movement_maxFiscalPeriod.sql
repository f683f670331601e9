-- The last period of @FiscalYear (NULL when the year has none): the period whose closing balances the
-- next year brings forward. The patch runs this script on its own (no create step), so it replaces the
-- procedure whole.
CREATE OR ALTER PROCEDURE Movement_maxFiscalPeriod
(
    @CompanyID nvarchar(20),
    @FiscalYear nvarchar(20),
    @FiscalMonthRtn nvarchar(20) OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    SELECT @FiscalMonthRtn = CAST(MAX(CAST(FiscalMonth AS int)) AS nvarchar(20)) FROM M_Period
    WHERE CompanyID = CAST(@CompanyID AS int) AND FiscalYear = @FiscalYear
END
