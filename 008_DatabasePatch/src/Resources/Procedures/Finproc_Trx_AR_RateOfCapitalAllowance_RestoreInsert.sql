ALTER PROCEDURE Finproc_Trx_AR_RateOfCapitalAllowance_RestoreInsert
    @CompanyID int
AS
-- Restore (clsImport): the backup's rows, bulk-copied into Trx_AR_RateOfCapitalAllowance_Restore, under the company
-- they are restored into, each master code given its new code (the masters' _Restore tables).
INSERT INTO Trx_AR_RateOfCapitalAllowance (AnnualAllowanceRate, CompanyID, Fin_AR_CAItem_Code, FiscalYear, InitialAllowanceRate)
SELECT R.AnnualAllowanceRate, @CompanyID, ISNULL(C.Fin_New_AR_CAItem_Code, 0), R.FiscalYear, R.InitialAllowanceRate
FROM Trx_AR_RateOfCapitalAllowance_Restore R
LEFT JOIN M_AR_CAItem_Restore C ON C.Fin_AR_CAItem_Code = R.Fin_AR_CAItem_Code
