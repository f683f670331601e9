-- The capital allowances brought forward into a period for the asset register's capital allowance
-- summary: what the utilisation of capital allowances of every earlier period left unabsorbed, every
-- business source together (historical adjustment, net balancing allowance, initial and annual
-- allowance, less the allowances forfeited and utilised, industrial building allowance included). The
-- year-end rows (period 99) are no movement of their own and are left out.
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
    SELECT @TotalBF = ISNULL(SUM(ISNULL(HistoricalAdjustment, 0) + ISNULL(NetBalancingAllowance, 0) + ISNULL(InitialAllowance, 0)
                                 + ISNULL(AnnualAllowance, 0) - ISNULL(CapitalAllowanceForfeithed, 0)
                                 - ISNULL(CapitalAllowanceUtilised, 0) - ISNULL(IBAUtilised, 0)), 0)
    FROM Trx_AR_UtilisationCA
    WHERE CompanyID = CAST(@sCompanyID AS int) AND CAST(FiscalMonth AS int) <> 99
      AND (CAST(FiscalYear AS int) < CAST(@sYear AS int) OR (FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)))
END
