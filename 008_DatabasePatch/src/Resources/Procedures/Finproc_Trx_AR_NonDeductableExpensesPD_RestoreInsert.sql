ALTER PROCEDURE Finproc_Trx_AR_NonDeductableExpensesPD_RestoreInsert
    @CompanyID int
AS
-- Restore (clsImport): the backup's rows, bulk-copied into Trx_AR_NonDeductableExpensesPD_Restore, under the company
-- they are restored into, each master code given its new code (the masters' _Restore tables).
INSERT INTO Trx_AR_NonDeductableExpensesPD (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, Amount, Fin_AR_Offset_AccCode, OffSetAmt)
SELECT @CompanyID, R.FiscalYear, R.FiscalMonth, ISNULL(A.Fin_AR_New_AccCode, 0), ISNULL(B.Fin_New_AR_BizSource_Code, 0), ISNULL(L.Fin_New_AR_Location_Code, 0), ISNULL(D.Fin_New_AR_Department_Code, 0), R.Amount, R.Fin_AR_Offset_AccCode, R.OffSetAmt
FROM Trx_AR_NonDeductableExpensesPD_Restore R
LEFT JOIN M_AR_AccCode_Restore A ON A.Fin_AR_AccCode = R.Fin_AR_AccCode
LEFT JOIN M_AR_BizSource_Restore B ON B.Fin_AR_BizSource_Code = R.Fin_AR_BizSource_Code
LEFT JOIN M_AR_Location_Restore L ON L.Fin_AR_Location_Code = R.Fin_AR_Location_Code
LEFT JOIN M_AR_Department_Restore D ON D.Fin_AR_Department_Code = R.Fin_AR_Department_Code
