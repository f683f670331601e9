CREATE OR ALTER PROCEDURE Finproc_Rpt_ScheduleP1
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @bReturnResult bit = 1,
    @bSummary bit = 0,
    @DeferredTaxMovement numeric(22, 7) = NULL OUTPUT
AS
-- Schedule P1, deferred taxation (old report): every business source together; @bSummary gives the summary form.
EXEC Finproc_Rpt_AR_ScheduleP1 @sYear, @sPeriod, @sCompanyID, 0, @bReturnResult, 0, @bSummary, @DeferredTaxMovement OUTPUT
