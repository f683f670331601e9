-- Reinvestment allowance of a period (Trx_AR_ReinvestmentAllowance_Deduct): statutory income and the allowance brought forward.
ALTER PROCEDURE Finproc_Trx_AR_ReinvestmentAllowance_Deduct_Computation
(
    @sCompanyID nvarchar(20),
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @nStatutoryIncome float OUTPUT,
    @nBalanceBF float OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @CompanyID int, @AdjIncome numeric(22, 7)
    SET @CompanyID = CAST(@sCompanyID AS int)
    DECLARE @CA float, @cbfHistoricalAdjustment float
    -- Adjusted income of the source for the year to the period, as the computation of chargeable income reckons it.
    EXEC Finproc_Rpt_AR_ComputationAdjustedIncome @sYear, @sPeriod, @sCompanyID, @Fin_AR_BizSource_Code, 0, @AdjIncome OUTPUT
    -- Statutory income: adjusted income less the capital and industrial building allowances utilised
    -- in the year to the period (never below nothing).
    SELECT @CA = ISNULL(SUM(CapitalAllowanceUtilised), 0) + ISNULL(SUM(IBAUtilised), 0)
      FROM Trx_AR_UtilisationCA WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) <= CAST(@sPeriod AS int)
    SET @nStatutoryIncome = @AdjIncome - @CA
    IF @nStatutoryIncome < 0
        SET @nStatutoryIncome = 0.0
    -- Reinvestment allowance left from earlier years, with this year's earlier historical adjustments.
    SELECT @nBalanceBF = ISNULL(SUM(ISNULL(HistoricalAdjustment, 0) + ISNULL(CurrentYear, 0) - ISNULL(AmountForfeithed, 0) - ISNULL(Utilised, 0)), 0)
      FROM Trx_AR_ReinvestmentAllowance_Deduct WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND CAST(FiscalYear AS int) < CAST(@sYear AS int)
    SELECT @cbfHistoricalAdjustment = ISNULL(SUM(HistoricalAdjustment), 0)
      FROM Trx_AR_ReinvestmentAllowance_Deduct WHERE CompanyID = @CompanyID AND Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) < CAST(@sPeriod AS int)
    SET @nBalanceBF = @nBalanceBF + @cbfHistoricalAdjustment
END
