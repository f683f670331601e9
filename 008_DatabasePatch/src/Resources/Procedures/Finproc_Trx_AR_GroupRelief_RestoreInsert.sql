ALTER PROCEDURE Finproc_Trx_AR_GroupRelief_RestoreInsert
    @CompanyID int
AS
-- Restore (clsImport): the backup's rows, bulk-copied into Trx_AR_GroupRelief_Restore, under the company
-- they are restored into, each business source given its new code (M_AR_BizSource_Restore).
INSERT INTO Trx_AR_GroupRelief (CompanyID, FiscalYear, Fin_AR_BizSource_Code, GroupReliefType, Description, Amount)
SELECT @CompanyID, R.FiscalYear, ISNULL(B.Fin_New_AR_BizSource_Code, 0), R.GroupReliefType, R.Description, R.Amount
FROM Trx_AR_GroupRelief_Restore R
LEFT JOIN M_AR_BizSource_Restore B ON B.Fin_AR_BizSource_Code = R.Fin_AR_BizSource_Code
