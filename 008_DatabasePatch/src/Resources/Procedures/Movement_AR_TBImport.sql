ALTER PROCEDURE Movement_AR_TBImport
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @UserName nvarchar(255)
AS
-- Posts the period's imported trial balance through the chart-of-account mapping to the
-- period-difference inputs: non-deductible expenses and double deductions take the debit balance
-- (Debit - Credit), non-business income the credit balance (Credit - Debit), per expense code,
-- business source, location and department. The period's earlier rows of the mapped expense
-- codes are replaced.
DELETE FROM Trx_AR_NonDeductableExpensesPD
WHERE CompanyID = @CompanyID AND FiscalYear = @FiscalYear AND FiscalMonth = @FiscalMonth
  AND Fin_AR_AccCode IN (SELECT Fin_AR_AccCode FROM Trx_AR_COAMapping WHERE CompanyID = @CompanyID AND AccCat = 'NonDeductExpensesPD')

INSERT INTO Trx_AR_NonDeductableExpensesPD (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code,
    Fin_AR_Location_Code, Fin_AR_Department_Code, Amount, Fin_AR_Offset_AccCode, OffSetAmt)
SELECT @CompanyID, @FiscalYear, @FiscalMonth, M.Fin_AR_AccCode, M.Fin_AR_BizSource_Code, M.Fin_AR_Location_Code,
    M.Fin_AR_Department_Code, SUM(ISNULL(T.Debit, 0) - ISNULL(T.Credit, 0)), 0, 0
FROM Trx_AR_TBImport T
INNER JOIN Trx_AR_COAMapping M ON M.CompanyID = T.CompanyID AND M.Code = T.TBCode
WHERE T.CompanyID = @CompanyID AND T.FiscalYear = @FiscalYear AND T.FiscalMonth = @FiscalMonth
  AND M.AccCat = 'NonDeductExpensesPD' AND ISNULL(M.Fin_AR_AccCode, 0) <> 0
GROUP BY M.Fin_AR_AccCode, M.Fin_AR_BizSource_Code, M.Fin_AR_Location_Code, M.Fin_AR_Department_Code

DELETE FROM Trx_AR_DoubleDeductNonTaxPD
WHERE CompanyID = @CompanyID AND FiscalYear = @FiscalYear AND FiscalMonth = @FiscalMonth
  AND Fin_AR_AccCode IN (SELECT Fin_AR_AccCode FROM Trx_AR_COAMapping WHERE CompanyID = @CompanyID AND AccCat = 'DoubleDeductNonTaxPD')

INSERT INTO Trx_AR_DoubleDeductNonTaxPD (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code,
    Fin_AR_Location_Code, Fin_AR_Department_Code, Amount)
SELECT @CompanyID, @FiscalYear, @FiscalMonth, M.Fin_AR_AccCode, M.Fin_AR_BizSource_Code, M.Fin_AR_Location_Code,
    M.Fin_AR_Department_Code, SUM(ISNULL(T.Debit, 0) - ISNULL(T.Credit, 0))
FROM Trx_AR_TBImport T
INNER JOIN Trx_AR_COAMapping M ON M.CompanyID = T.CompanyID AND M.Code = T.TBCode
WHERE T.CompanyID = @CompanyID AND T.FiscalYear = @FiscalYear AND T.FiscalMonth = @FiscalMonth
  AND M.AccCat = 'DoubleDeductNonTaxPD' AND ISNULL(M.Fin_AR_AccCode, 0) <> 0
GROUP BY M.Fin_AR_AccCode, M.Fin_AR_BizSource_Code, M.Fin_AR_Location_Code, M.Fin_AR_Department_Code

DELETE FROM Trx_AR_NonBusinessIncome
WHERE CompanyID = @CompanyID AND FiscalYear = @FiscalYear AND FiscalMonth = @FiscalMonth
  AND Fin_AR_AccCode IN (SELECT Fin_AR_AccCode FROM Trx_AR_COAMapping WHERE CompanyID = @CompanyID AND AccCat = 'NonBusinessIncome')

INSERT INTO Trx_AR_NonBusinessIncome (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code,
    Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, IncomeCurrentYear, ClosingBalance)
SELECT @CompanyID, @FiscalYear, @FiscalMonth, M.Fin_AR_AccCode, M.Fin_AR_BizSource_Code, M.Fin_AR_Location_Code,
    M.Fin_AR_Department_Code, 0, SUM(ISNULL(T.Credit, 0) - ISNULL(T.Debit, 0)), SUM(ISNULL(T.Credit, 0) - ISNULL(T.Debit, 0))
FROM Trx_AR_TBImport T
INNER JOIN Trx_AR_COAMapping M ON M.CompanyID = T.CompanyID AND M.Code = T.TBCode
WHERE T.CompanyID = @CompanyID AND T.FiscalYear = @FiscalYear AND T.FiscalMonth = @FiscalMonth
  AND M.AccCat = 'NonBusinessIncome' AND ISNULL(M.Fin_AR_AccCode, 0) <> 0
GROUP BY M.Fin_AR_AccCode, M.Fin_AR_BizSource_Code, M.Fin_AR_Location_Code, M.Fin_AR_Department_Code
