ALTER PROCEDURE Finproc_Trx_AR_TBImport_RestoreInsert
    @CompanyID int
AS
-- Restore (clsImport): the backup's rows, bulk-copied into Trx_AR_TBImport_Restore, under the company
-- they are restored into, each business source given its new code (M_AR_BizSource_Restore).
INSERT INTO Trx_AR_TBImport (CompanyID, FiscalYear, FiscalMonth, TBCode, TBDescription, Debit, Credit)
SELECT @CompanyID, R.FiscalYear, R.FiscalMonth, R.TBCode, R.TBDescription, R.Debit, R.Credit
FROM Trx_AR_TBImport_Restore R
