ALTER PROCEDURE Finproc_Trx_AR_Disposal_RestoreInsert
    @CompanyID int
AS
-- Restore (clsImport): each entry of the backup (bulk-copied into Trx_AR_Disposal_Main_Restore and Trx_AR_Disposal_Detail_Restore)
-- becomes a new entry of the company, its asset and CA items given their new codes (M_AR_AssetItem_Restore, M_AR_CAItem_Restore;
-- an item the entry had none of stays NULL), with its detail
-- rows under the new entry code.
DECLARE @OldCode int, @NewCode int, @FiscalYear nvarchar(20), @FiscalMonth nvarchar(20), @Fin_AR_Item_Code int, @Fin_AR_CAItem_Code int, @Remarks nvarchar(500), @Clawback bit

DECLARE curEntry CURSOR FOR
    SELECT R.Fin_AR_Disposal_Code, R.FiscalYear, R.FiscalMonth, I.Fin_New_AR_Item_Code, C.Fin_New_AR_CAItem_Code, R.Remarks, R.Clawback
    FROM Trx_AR_Disposal_Main_Restore R
    LEFT JOIN M_AR_AssetItem_Restore I ON I.Fin_AR_Item_Code = R.Fin_AR_Item_Code
    LEFT JOIN M_AR_CAItem_Restore C ON C.Fin_AR_CAItem_Code = R.Fin_AR_CAItem_Code
OPEN curEntry
FETCH NEXT FROM curEntry INTO @OldCode, @FiscalYear, @FiscalMonth, @Fin_AR_Item_Code, @Fin_AR_CAItem_Code, @Remarks, @Clawback
WHILE @@FETCH_STATUS = 0
BEGIN
    INSERT INTO Trx_AR_Disposal_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_Item_Code, Fin_AR_CAItem_Code, Remarks, Clawback) VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_Item_Code, @Fin_AR_CAItem_Code, @Remarks, @Clawback)
    SET @NewCode = SCOPE_IDENTITY()

    INSERT INTO Trx_AR_Disposal_Detail (Fin_AR_Disposal_Code, DataType, DisposalProceed, Cost, AccumulatedDepreciation, TWDV, NotionAllowance, FLCreditor)
    SELECT @NewCode, DataType, DisposalProceed, Cost, AccumulatedDepreciation, TWDV, NotionAllowance, FLCreditor FROM Trx_AR_Disposal_Detail_Restore WHERE Fin_AR_Disposal_Code = @OldCode

    FETCH NEXT FROM curEntry INTO @OldCode, @FiscalYear, @FiscalMonth, @Fin_AR_Item_Code, @Fin_AR_CAItem_Code, @Remarks, @Clawback
END
CLOSE curEntry
DEALLOCATE curEntry
