-- Schedule O (the reconciliation of the tax charge) of a period, every business source together, as
-- the Schedule O report computes it. The patch runs this script on its own (no create step), so it
-- replaces the procedure whole.
CREATE OR ALTER PROCEDURE Movement_ScheduleO
(
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
)
AS
BEGIN
    SET NOCOUNT ON
    EXEC Finproc_Rpt_ScheduleO @sYear, @sPeriod, @sCompanyID, 1
END
