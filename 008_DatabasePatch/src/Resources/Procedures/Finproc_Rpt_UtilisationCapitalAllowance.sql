CREATE OR ALTER PROCEDURE Finproc_Rpt_UtilisationCapitalAllowance
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @bReturnResult bit = 1
AS
-- Utilisation of capital allowances (old report): each business source's utilisation entries (Trx_AR_UtilisationCA)
-- of the year up to the period, with the balance each leaves (allowances in less forfeited and utilised).
DECLARE @CoID int
DECLARE @PeriodEnd datetime
SET @CoID = CAST(@sCompanyID AS int)
SELECT @PeriodEnd = EndDate FROM M_Period WHERE CompanyID = @CoID AND FiscalYear = @sYear AND FiscalMonth = @sPeriod
IF @PeriodEnd IS NULL SELECT @PeriodEnd = MAX(EndDate) FROM M_Period WHERE CompanyID = @CoID AND FiscalYear = @sYear
IF @bReturnResult = 1
    SELECT A.FiscalYear, A.FiscalMonth, B.Code AS BizSourceCode, B.Description AS BizSource,
        ISNULL(A.HistoricalAdjustment, 0) AS HistoricalAdjustment, ISNULL(A.NetBalancingAllowance, 0) AS NetBalancingAllowance,
        ISNULL(A.InitialAllowance, 0) AS InitialAllowance, ISNULL(A.AnnualAllowance, 0) AS AnnualAllowance,
        ISNULL(A.CapitalAllowanceForfeithed, 0) AS CapitalAllowanceForfeithed, ISNULL(A.CapitalAllowanceUtilised, 0) AS CapitalAllowanceUtilised,
        ISNULL(A.IBAUtilised, 0) AS IBAUtilised,
        ISNULL(A.HistoricalAdjustment, 0) + ISNULL(A.NetBalancingAllowance, 0) + ISNULL(A.InitialAllowance, 0) + ISNULL(A.AnnualAllowance, 0)
            - ISNULL(A.CapitalAllowanceForfeithed, 0) - ISNULL(A.CapitalAllowanceUtilised, 0) - ISNULL(A.IBAUtilised, 0) AS Balance
    FROM Trx_AR_UtilisationCA A
    INNER JOIN M_Period P ON P.CompanyID = A.CompanyID AND P.FiscalYear = A.FiscalYear AND P.FiscalMonth = A.FiscalMonth
    LEFT JOIN M_AR_BizSource B ON B.Fin_AR_BizSource_Code = A.Fin_AR_BizSource_Code
    WHERE A.CompanyID = @CoID AND A.FiscalYear = @sYear AND P.EndDate <= @PeriodEnd
    ORDER BY B.Code, P.EndDate
