ALTER PROCEDURE Finproc_Trx_AR_PaymentCurrentTax_RestoreInsert
    @CompanyID int
AS
-- Restore (clsImport): the backup's rows, bulk-copied into Trx_AR_PaymentCurrentTax_Restore, under the company
-- they are restored into, each business source given its new code (M_AR_BizSource_Restore).
INSERT INTO Trx_AR_PaymentCurrentTax (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, Remark, Amount)
SELECT @CompanyID, R.FiscalYear, R.FiscalMonth, ISNULL(B.Fin_New_AR_BizSource_Code, 0), R.Remark, R.Amount
FROM Trx_AR_PaymentCurrentTax_Restore R
LEFT JOIN M_AR_BizSource_Restore B ON B.Fin_AR_BizSource_Code = R.Fin_AR_BizSource_Code
