-- The net adjusted income of a business source in a period, against which the utilisation screen
-- sets the capital allowances: the adjusted income of the source for the year to the period, as the
-- computation of chargeable income reckons it, less the industrial adjustment allowance utilised by the
-- source in that time. It goes back as text, as the screen reads it.
ALTER PROCEDURE Finproc_Trx_AR_UtilisationCA_Computation
(
    @sYear nvarchar(20),
    @sCompanyID nvarchar(20),
    @sPeriod nvarchar(20),
    @Fin_AR_BizSource_Code int,
    @nNetAdjIncomeRtn nvarchar(25) OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @CompanyID int, @PeriodEnd datetime, @AdjustedIncome numeric(22, 7), @IAA numeric(22, 7)
    SET @CompanyID = CAST(@sCompanyID AS int)
    EXEC Finproc_Rpt_AR_ComputationAdjustedIncome @sYear, @sPeriod, @sCompanyID, @Fin_AR_BizSource_Code, 0, @AdjustedIncome OUTPUT
    SELECT @PeriodEnd = EndDate FROM M_Period WHERE CompanyID = @CompanyID AND FiscalYear = @sYear AND CAST(FiscalMonth AS int) = CAST(@sPeriod AS int)
    SELECT @IAA = ISNULL(SUM(ISNULL(A.Utilised, 0)), 0) FROM Trx_AR_IndustrialAdjustmentAllowance A
    INNER JOIN M_Period P ON P.CompanyID = A.CompanyID AND P.FiscalYear = A.FiscalYear AND P.FiscalMonth = A.FiscalMonth
    WHERE A.CompanyID = @CompanyID AND A.FiscalYear = @sYear AND A.Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND P.EndDate <= @PeriodEnd
    SET @nNetAdjIncomeRtn = CAST(ISNULL(@AdjustedIncome, 0) - @IAA AS nvarchar(25))
END
