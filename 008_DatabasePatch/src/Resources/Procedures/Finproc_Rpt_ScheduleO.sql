CREATE OR ALTER PROCEDURE Finproc_Rpt_ScheduleO
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @bReturnResult bit = 1
AS
-- Schedule O (old report): every business source together, as the current version computes it.
EXEC Finproc_Rpt_AR_ScheduleO @sYear, @sPeriod, @sCompanyID, 0, @bReturnResult
