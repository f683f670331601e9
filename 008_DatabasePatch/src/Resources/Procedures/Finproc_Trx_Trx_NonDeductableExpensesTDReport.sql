-- The summary form of the Non-Deductible Expenses (temporary differences) report: one line per account of a
-- company's year up to the period asked for (all when it is empty), the historical adjustments summed and the
-- closing balance of the account's latest period. The patch sends this script as its own resource beside
-- Finproc_Trx_NonDeductableExpensesTDReport (no create step), so it replaces the procedure whole.
IF OBJECT_ID('Finproc_Trx_Trx_NonDeductableExpensesTDReport') IS NOT NULL
    DROP PROCEDURE Finproc_Trx_Trx_NonDeductableExpensesTDReport
EXEC('CREATE PROCEDURE Finproc_Trx_Trx_NonDeductableExpensesTDReport
    @sYear nvarchar(20),
    @sPeriod nvarchar(20),
    @sCompanyID nvarchar(20)
AS
SELECT A.AccCode, B.Description, ISNULL(SUM(A.HistoricalAdjustment), 0) AS HistoricalAdjustment,
    ISNULL(SUM(CASE WHEN CAST(A.FiscalMonth AS int) =
        (SELECT MAX(CAST(L.FiscalMonth AS int)) FROM Trx_NonDeductableExpensesTD L
         WHERE L.CompanyID = A.CompanyID AND L.FiscalYear = A.FiscalYear AND L.AccCode = A.AccCode
           AND (ISNULL(@sPeriod, '''') = '''' OR CAST(L.FiscalMonth AS int) <= CAST(@sPeriod AS int)))
        THEN A.ClosingBalance ELSE 0 END), 0) AS ClosingBalance
FROM Trx_NonDeductableExpensesTD A INNER JOIN M_AccCode B ON A.AccCode = B.AccCode
WHERE A.CompanyID = CAST(@sCompanyID AS int) AND A.FiscalYear = @sYear
  AND (ISNULL(@sPeriod, '''') = '''' OR CAST(A.FiscalMonth AS int) <= CAST(@sPeriod AS int))
GROUP BY A.AccCode, B.Description
ORDER BY B.Description')
