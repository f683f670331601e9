CREATE OR ALTER PROCEDURE Finproc_Rpt_Section108
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
AS
-- Section 108 (old report, Rpt_Section108 through clsReport): the tax paid that stands to the company's credit: the
-- balance brought forward from the payments of earlier years, then each payment of current tax of the year up to
-- the period (Trx_AR_PaymentCurrentTax) with the running balance.
DECLARE @CoID int
DECLARE @YearStart datetime
DECLARE @PeriodEnd datetime
DECLARE @nBF numeric(22, 7)
SET @CoID = CAST(@sCompanyID AS int)
SELECT @YearStart = StartDate FROM M_Year WHERE CompanyID = @CoID AND FiscalYear = @sYear
SELECT @PeriodEnd = EndDate FROM M_Period WHERE CompanyID = @CoID AND FiscalYear = @sYear AND FiscalMonth = @sPeriod
IF @PeriodEnd IS NULL SELECT @PeriodEnd = MAX(EndDate) FROM M_Period WHERE CompanyID = @CoID AND FiscalYear = @sYear
SELECT @nBF = ISNULL(SUM(ISNULL(A.Amount, 0)), 0)
FROM Trx_AR_PaymentCurrentTax A
INNER JOIN M_Year YR ON YR.CompanyID = A.CompanyID AND YR.FiscalYear = A.FiscalYear
WHERE A.CompanyID = @CoID AND YR.EndDate < @YearStart
DECLARE @tblSection108 TABLE (Seq int IDENTITY(1,1), FiscalMonth nvarchar(20), BizSource nvarchar(100), Description nvarchar(500),
    Amount numeric(22, 7), Balance numeric(22, 7))
INSERT INTO @tblSection108 (FiscalMonth, BizSource, Description, Amount, Balance) VALUES ('', '', 'Balance brought forward', @nBF, @nBF)
INSERT INTO @tblSection108 (FiscalMonth, BizSource, Description, Amount, Balance)
SELECT A.FiscalMonth, B.Description, A.Remark, ISNULL(A.Amount, 0),
    @nBF + (SELECT ISNULL(SUM(ISNULL(X.Amount, 0)), 0) FROM Trx_AR_PaymentCurrentTax X
            INNER JOIN M_Period XP ON XP.CompanyID = X.CompanyID AND XP.FiscalYear = X.FiscalYear AND XP.FiscalMonth = X.FiscalMonth
            WHERE X.CompanyID = @CoID AND X.FiscalYear = @sYear
              AND (XP.EndDate < P.EndDate OR (XP.EndDate = P.EndDate AND X.Fin_AR_PaymentCurrentTax_Code <= A.Fin_AR_PaymentCurrentTax_Code)))
FROM Trx_AR_PaymentCurrentTax A
INNER JOIN M_Period P ON P.CompanyID = A.CompanyID AND P.FiscalYear = A.FiscalYear AND P.FiscalMonth = A.FiscalMonth
LEFT JOIN M_AR_BizSource B ON B.Fin_AR_BizSource_Code = A.Fin_AR_BizSource_Code
WHERE A.CompanyID = @CoID AND A.FiscalYear = @sYear AND P.EndDate <= @PeriodEnd
ORDER BY P.EndDate, A.Fin_AR_PaymentCurrentTax_Code
SELECT FiscalMonth, BizSource, Description, Amount, Balance FROM @tblSection108 ORDER BY Seq
