ALTER PROCEDURE Finproc_Trx_AR_BusinessLoss_RestoreInsert
    @CompanyID int
AS
-- Restore (clsImport): the backup's rows, bulk-copied into Trx_AR_BusinessLoss_Restore, under the company
-- they are restored into, each master code given its new code (the masters' _Restore tables).
INSERT INTO Trx_AR_BusinessLoss (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, Amount, Code, Fin_AR_BusinessLoss_Code)
SELECT @CompanyID, R.FiscalYear, R.FiscalMonth, ISNULL(B.Fin_New_AR_BizSource_Code, 0), R.Amount, R.Code, R.Fin_AR_BusinessLoss_Code
FROM Trx_AR_BusinessLoss_Restore R
LEFT JOIN M_AR_BizSource_Restore B ON B.Fin_AR_BizSource_Code = R.Fin_AR_BizSource_Code
