CREATE OR ALTER PROCEDURE Finproc_Rpt_QualifyingSummary
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @RptDetailsLevel nvarchar(20),
    @ShowNetCarryGroup bit = 0
AS
-- Qualifying and non-qualifying summary (old report): every business source, asset type and category at the chosen
-- level of detail, as the current version computes it.
EXEC Finproc_Rpt_AR_QualifyingSummary_V2 @sYear, @sPeriod, @sCompanyID, @RptDetailsLevel, @ShowNetCarryGroup,
    '9999999999', '9999999999', '9999999999', '9999999999'
