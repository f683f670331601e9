CREATE OR ALTER PROCEDURE Finproc_Rpt_SummaryeCapitalAllowances
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20),
    @bReturnResult bit
AS
-- Summary of capital allowances (old screen, clsCapitalAllowanceSum): one row per figure the screen shows, matched
-- there on its Description. The amounts saved on the screen (Trx_CapitalAllowanceSummary) of the year up to the
-- period are the manual column (CAManual); forfeited, utilised and IBA utilised also show the current version's
-- utilisation of the same months (Trx_AR_UtilisationCA) as LinktoCASchedule; Total is the two together. The
-- balance brought forward is what the earlier years carried forward.
DECLARE @CoID int
DECLARE @YearStart datetime
DECLARE @PeriodEnd datetime
DECLARE @nBF numeric(22, 7), @nHA numeric(22, 7), @nNetBA numeric(22, 7), @nIA numeric(22, 7), @nAA numeric(22, 7)
DECLARE @nForfeit numeric(22, 7), @nUtilised numeric(22, 7), @nIBA numeric(22, 7), @nOther numeric(22, 7)
DECLARE @nLinkForfeit numeric(22, 7), @nLinkUtilised numeric(22, 7), @nLinkIBA numeric(22, 7)
DECLARE @nSubTotal numeric(22, 7), @nCF numeric(22, 7)
SET @CoID = CAST(@sCompanyID AS int)
SELECT @YearStart = StartDate FROM M_Year WHERE CompanyID = @CoID AND FiscalYear = @sYear
SELECT @PeriodEnd = EndDate FROM M_Period WHERE CompanyID = @CoID AND FiscalYear = @sYear AND FiscalMonth = @sPeriod
IF @PeriodEnd IS NULL SELECT @PeriodEnd = MAX(EndDate) FROM M_Period WHERE CompanyID = @CoID AND FiscalYear = @sYear

SELECT @nBF = ISNULL(SUM(ISNULL(A.HistoricalAdjustment, 0) + ISNULL(A.NetBalancingAllowance, 0) + ISNULL(A.InitialAllowance, 0)
        + ISNULL(A.AnnualAllowance, 0) - ISNULL(A.CapitalAllowanceForfeithed, 0) + ISNULL(A.OtherAdjustment, 0)
        - ISNULL(A.CapitalAllowanceUtilised, 0) - ISNULL(A.IBAUtilised, 0)), 0)
FROM Trx_CapitalAllowanceSummary A
INNER JOIN M_Year YR ON YR.CompanyID = A.CompanyID AND YR.FiscalYear = A.FiscalYear
WHERE A.CompanyID = @CoID AND YR.EndDate < @YearStart

SELECT @nHA = ISNULL(SUM(ISNULL(A.HistoricalAdjustment, 0)), 0), @nNetBA = ISNULL(SUM(ISNULL(A.NetBalancingAllowance, 0)), 0),
    @nIA = ISNULL(SUM(ISNULL(A.InitialAllowance, 0)), 0), @nAA = ISNULL(SUM(ISNULL(A.AnnualAllowance, 0)), 0),
    @nForfeit = ISNULL(SUM(ISNULL(A.CapitalAllowanceForfeithed, 0)), 0), @nUtilised = ISNULL(SUM(ISNULL(A.CapitalAllowanceUtilised, 0)), 0),
    @nIBA = ISNULL(SUM(ISNULL(A.IBAUtilised, 0)), 0), @nOther = ISNULL(SUM(ISNULL(A.OtherAdjustment, 0)), 0)
FROM Trx_CapitalAllowanceSummary A
INNER JOIN M_Period P ON P.CompanyID = A.CompanyID AND P.FiscalYear = A.FiscalYear AND P.FiscalMonth = A.FiscalMonth
WHERE A.CompanyID = @CoID AND A.FiscalYear = @sYear AND P.EndDate <= @PeriodEnd

SELECT @nLinkForfeit = ISNULL(SUM(ISNULL(A.CapitalAllowanceForfeithed, 0)), 0), @nLinkUtilised = ISNULL(SUM(ISNULL(A.CapitalAllowanceUtilised, 0)), 0),
    @nLinkIBA = ISNULL(SUM(ISNULL(A.IBAUtilised, 0)), 0)
FROM Trx_AR_UtilisationCA A
INNER JOIN M_Period P ON P.CompanyID = A.CompanyID AND P.FiscalYear = A.FiscalYear AND P.FiscalMonth = A.FiscalMonth
WHERE A.CompanyID = @CoID AND A.FiscalYear = @sYear AND P.EndDate <= @PeriodEnd

SET @nSubTotal = @nBF + @nHA + @nNetBA + @nIA + @nAA
SET @nCF = @nSubTotal - (@nLinkForfeit + @nForfeit) - (@nLinkUtilised + @nUtilised) - (@nLinkIBA + @nIBA) + @nOther

DECLARE @tblSummary TABLE (Seq int, Description nvarchar(100), LinktoCASchedule numeric(22, 7), CAManual numeric(22, 7), Total numeric(22, 7))
INSERT INTO @tblSummary (Seq, Description, LinktoCASchedule, CAManual, Total) VALUES (1, 'Capital Allowance B/F', 0, @nBF, @nBF)
INSERT INTO @tblSummary (Seq, Description, LinktoCASchedule, CAManual, Total) VALUES (2, 'Historical Adjustment', 0, @nHA, @nHA)
INSERT INTO @tblSummary (Seq, Description, LinktoCASchedule, CAManual, Total) VALUES (3, 'Net Balancing Allowance/(Charges)', 0, @nNetBA, @nNetBA)
INSERT INTO @tblSummary (Seq, Description, LinktoCASchedule, CAManual, Total) VALUES (4, 'Initial Allowance', 0, @nIA, @nIA)
INSERT INTO @tblSummary (Seq, Description, LinktoCASchedule, CAManual, Total) VALUES (5, 'Annual Allowance', 0, @nAA, @nAA)
INSERT INTO @tblSummary (Seq, Description, LinktoCASchedule, CAManual, Total) VALUES (6, 'Initial Allowance Tax Written Down', 0, @nIA, @nIA)
INSERT INTO @tblSummary (Seq, Description, LinktoCASchedule, CAManual, Total) VALUES (7, 'Annual Allowance Tax Written Down', 0, @nAA, @nAA)
INSERT INTO @tblSummary (Seq, Description, LinktoCASchedule, CAManual, Total) VALUES (8, 'Sub Total', 0, @nSubTotal, @nSubTotal)
INSERT INTO @tblSummary (Seq, Description, LinktoCASchedule, CAManual, Total) VALUES (9, 'Capital Allowance Forfeithed', @nLinkForfeit, @nForfeit, @nLinkForfeit + @nForfeit)
INSERT INTO @tblSummary (Seq, Description, LinktoCASchedule, CAManual, Total) VALUES (10, 'Capital Allowance Utilised', @nLinkUtilised, @nUtilised, @nLinkUtilised + @nUtilised)
INSERT INTO @tblSummary (Seq, Description, LinktoCASchedule, CAManual, Total) VALUES (11, 'IBA Utilised', @nLinkIBA, @nIBA, @nLinkIBA + @nIBA)
INSERT INTO @tblSummary (Seq, Description, LinktoCASchedule, CAManual, Total) VALUES (12, 'Other Adjustment', 0, @nOther, @nOther)
INSERT INTO @tblSummary (Seq, Description, LinktoCASchedule, CAManual, Total) VALUES (13, 'Balance Carry Forward', 0, @nCF, @nCF)
IF @bReturnResult = 1
    SELECT @sYear AS FiscalYear, @sPeriod AS FiscalMonth, Description, LinktoCASchedule, CAManual, Total FROM @tblSummary ORDER BY Seq
