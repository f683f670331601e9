ALTER PROCEDURE Finproc_Trx_AR_DefferedTaxAssetsNotRecog_RestoreInsert
    @CompanyID int
AS
-- Restore (clsImport): the backup's rows, bulk-copied into Trx_AR_DefferedTaxAssetsNotRecog_Restore, under the company
-- they are restored into, each business source given its new code (M_AR_BizSource_Restore).
INSERT INTO Trx_AR_DefferedTaxAssetsNotRecog (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, HistoricalAdjustment, CurrentAmount)
SELECT @CompanyID, R.FiscalYear, R.FiscalMonth, ISNULL(B.Fin_New_AR_BizSource_Code, 0), R.HistoricalAdjustment, R.CurrentAmount
FROM Trx_AR_DefferedTaxAssetsNotRecog_Restore R
LEFT JOIN M_AR_BizSource_Restore B ON B.Fin_AR_BizSource_Code = R.Fin_AR_BizSource_Code
