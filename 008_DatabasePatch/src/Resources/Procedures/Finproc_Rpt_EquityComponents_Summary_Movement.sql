CREATE OR ALTER PROCEDURE Finproc_Rpt_EquityComponents_Summary_Movement
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @bReturnResult bit = 1
AS
-- Summary of the equity components' deferred tax movement (old report): every business source together.
EXEC Finproc_Rpt_AR_EquityComponents_Summary_Movement @sYear, @sPeriod, @sCompanyID, 0, @bReturnResult
