ALTER PROCEDURE Finproc_Trx_AR_UtilisationCA_RestoreInsert
    @CompanyID int
AS
-- Restore (clsImport): the backup's rows, bulk-copied into Trx_AR_UtilisationCA_Restore, under the company
-- they are restored into, each business source given its new code (M_AR_BizSource_Restore).
INSERT INTO Trx_AR_UtilisationCA (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, HistoricalAdjustment, NetBalancingAllowance, InitialAllowance, AnnualAllowance, CapitalAllowanceForfeithed, CapitalAllowanceUtilised, IBAUtilised)
SELECT @CompanyID, R.FiscalYear, R.FiscalMonth, ISNULL(B.Fin_New_AR_BizSource_Code, 0), R.HistoricalAdjustment, R.NetBalancingAllowance, R.InitialAllowance, R.AnnualAllowance, R.CapitalAllowanceForfeithed, R.CapitalAllowanceUtilised, R.IBAUtilised
FROM Trx_AR_UtilisationCA_Restore R
LEFT JOIN M_AR_BizSource_Restore B ON B.Fin_AR_BizSource_Code = R.Fin_AR_BizSource_Code
