CREATE OR ALTER PROCEDURE Finproc_Rpt_ScheduleP1Summary
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @bReturnResult bit = 1
AS
-- Taxation summary, Schedule P1 (old report): every business source together, without the equity part.
EXEC Finproc_Rpt_AR_ScheduleP1Summary @sYear, @sPeriod, @sCompanyID, 0, @bReturnResult, 0
