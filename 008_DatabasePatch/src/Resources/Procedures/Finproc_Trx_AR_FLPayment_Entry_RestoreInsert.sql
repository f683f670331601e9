ALTER PROCEDURE Finproc_Trx_AR_FLPayment_Entry_RestoreInsert
    @CompanyID int
AS
-- Restore (clsImport): each entry of the backup (bulk-copied into Trx_AR_FLPayment_Entry_Main_Restore and Trx_AR_FLPayment_Entry_Detail_Restore)
-- becomes a new entry of the company, its item given its new code (M_AR_AssetItem_Restore), with its detail
-- rows under the new entry code.
DECLARE @OldCode int, @NewCode int, @FiscalYear nvarchar(20), @FiscalMonth nvarchar(20), @Fin_AR_Item_Code int, @TypeofPayment nvarchar(20)

DECLARE curEntry CURSOR FOR
    SELECT R.Fin_AR_FLPaymentEntry_Code, R.FiscalYear, R.FiscalMonth, ISNULL(I.Fin_New_AR_Item_Code, 0), R.TypeofPayment
    FROM Trx_AR_FLPayment_Entry_Main_Restore R
    LEFT JOIN M_AR_AssetItem_Restore I ON I.Fin_AR_Item_Code = R.Fin_AR_Item_Code
OPEN curEntry
FETCH NEXT FROM curEntry INTO @OldCode, @FiscalYear, @FiscalMonth, @Fin_AR_Item_Code, @TypeofPayment
WHILE @@FETCH_STATUS = 0
BEGIN
    INSERT INTO Trx_AR_FLPayment_Entry_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_Item_Code, TypeofPayment) VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_Item_Code, @TypeofPayment)
    SET @NewCode = SCOPE_IDENTITY()

    INSERT INTO Trx_AR_FLPayment_Entry_Detail (Fin_AR_FLPaymentEntry_Code, DataType, Principle, Interest)
    SELECT @NewCode, DataType, Principle, Interest FROM Trx_AR_FLPayment_Entry_Detail_Restore WHERE Fin_AR_FLPaymentEntry_Code = @OldCode

    FETCH NEXT FROM curEntry INTO @OldCode, @FiscalYear, @FiscalMonth, @Fin_AR_Item_Code, @TypeofPayment
END
CLOSE curEntry
DEALLOCATE curEntry
