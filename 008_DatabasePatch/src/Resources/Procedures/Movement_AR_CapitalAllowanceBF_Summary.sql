-- The capital allowances brought forward into a period for the asset register's capital allowance
-- summary: what the utilisation of capital allowances of every earlier period left unabsorbed, every
-- business source together, as Finproc_Rpt_AR_UnutilisedCapitalAllowances counts it (each year's
-- allowances once). The year-end rows (period 99) are no movement of their own and are left out.
ALTER PROCEDURE Movement_AR_CapitalAllowanceBF_Summary
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @TotalBF float OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @dtTo datetime, @nBF numeric(22, 7)
    SELECT @dtTo = MAX(EndDate) FROM M_Period WHERE CompanyID = CAST(@sCompanyID AS int)
        AND EndDate < (SELECT StartDate FROM M_Period WHERE CompanyID = CAST(@sCompanyID AS int) AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int))
    EXEC Finproc_Rpt_AR_UnutilisedCapitalAllowances @sCompanyID, 0, @dtTo, @nBF OUTPUT
    SET @TotalBF = @nBF
END
