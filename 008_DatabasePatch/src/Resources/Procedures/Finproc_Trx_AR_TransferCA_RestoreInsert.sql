ALTER PROCEDURE Finproc_Trx_AR_TransferCA_RestoreInsert
    @CompanyID int
AS
-- Restore (clsImport): the backup's rows, bulk-copied into Trx_AR_TransferCA_Restore, under the company
-- they are restored into, each master code given its new code (the masters' _Restore tables).
INSERT INTO Trx_AR_TransferCA (CompanyID, FiscalYear, FiscalMonth, Fin_AR_From_BizSource_Code, Fin_AR_To_BizSource_Code, Amount, Remarks)
SELECT @CompanyID, R.FiscalYear, R.FiscalMonth, ISNULL(F.Fin_New_AR_BizSource_Code, 0), ISNULL(T.Fin_New_AR_BizSource_Code, 0), R.Amount, R.Remarks
FROM Trx_AR_TransferCA_Restore R
LEFT JOIN M_AR_BizSource_Restore F ON F.Fin_AR_BizSource_Code = R.Fin_AR_From_BizSource_Code
LEFT JOIN M_AR_BizSource_Restore T ON T.Fin_AR_BizSource_Code = R.Fin_AR_To_BizSource_Code
