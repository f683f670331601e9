CREATE OR ALTER PROCEDURE Finproc_Rpt_EquityComponents_Movement
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @sFromItemDesc nvarchar(100),
    @sToItemDesc nvarchar(100),
    @bReturnResult bit
AS
-- Deferred taxation movement of the equity components (old screen, clsEquityComponent): the items whose description
-- lies between the two chosen ones, as the current version's report computes it.
EXEC Finproc_Rpt_AR_EquityComponents_Movement @sYear, @sPeriod, @sCompanyID, @sFromItemDesc, @sToItemDesc, @bReturnResult
