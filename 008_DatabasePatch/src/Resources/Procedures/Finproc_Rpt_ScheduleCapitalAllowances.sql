CREATE OR ALTER PROCEDURE Finproc_Rpt_ScheduleCapitalAllowances
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @bReturnResult bit = 1,
    @TotalIA numeric(22, 7) = NULL OUTPUT,
    @TotalAA numeric(22, 7) = NULL OUTPUT,
    @TotalREBF numeric(22, 7) = NULL OUTPUT,
    @TotalRECF numeric(22, 7) = NULL OUTPUT
AS
-- Schedule of capital allowances (old report): every CA item of every business source, asset type and category,
-- as the current version computes it, with the totals of initial and annual allowances and residual expenditure.
EXEC Finproc_Rpt_AR_ScheduleCapitalAllowances_V2 @sYear, @sPeriod, @sCompanyID, NULL, '9999999999', '9999999999', '9999999999', '9999999999',
    @bReturnResult, @TotalIA OUTPUT, @TotalAA OUTPUT, @TotalREBF OUTPUT, @TotalRECF OUTPUT
