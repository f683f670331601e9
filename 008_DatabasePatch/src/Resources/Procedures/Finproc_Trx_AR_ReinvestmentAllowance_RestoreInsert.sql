ALTER PROCEDURE Finproc_Trx_AR_ReinvestmentAllowance_RestoreInsert
    @CompanyID int
AS
-- Restore (clsImport): the backup's rows, bulk-copied into Trx_AR_ReinvestmentAllowance_Restore, under the company
-- they are restored into, each business source given its new code (M_AR_BizSource_Restore).
INSERT INTO Trx_AR_ReinvestmentAllowance (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, HistoricalAdjustment, CurrentYear, AmountForfeithed, Utilised, Description)
SELECT @CompanyID, R.FiscalYear, R.FiscalMonth, ISNULL(B.Fin_New_AR_BizSource_Code, 0), R.HistoricalAdjustment, R.CurrentYear, R.AmountForfeithed, R.Utilised, R.Description
FROM Trx_AR_ReinvestmentAllowance_Restore R
LEFT JOIN M_AR_BizSource_Restore B ON B.Fin_AR_BizSource_Code = R.Fin_AR_BizSource_Code
