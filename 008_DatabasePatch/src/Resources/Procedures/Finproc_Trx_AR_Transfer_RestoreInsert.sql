ALTER PROCEDURE Finproc_Trx_AR_Transfer_RestoreInsert
    @CompanyID int
AS
-- Restore (clsImport): each entry of the backup (bulk-copied into Trx_AR_Transfer_Main_Restore and Trx_AR_Transfer_Detail_Restore)
-- becomes a new entry of the company, its from and to items given their new codes (M_AR_AssetItem_Restore, M_AR_CAItem_Restore;
-- an item the entry had none of stays NULL), with its detail
-- rows under the new entry code.
DECLARE @OldCode int, @NewCode int, @FiscalYear nvarchar(20), @FiscalMonth nvarchar(20), @Fin_From_AR_Item_Code int, @Fin_To_AR_Item_Code int, @Fin_From_AR_CAItem_Code int, @Fin_To_AR_CAItem_Code int, @Remarks nvarchar(500)

DECLARE curEntry CURSOR FOR
    SELECT R.Fin_AR_Trsf_Code, R.FiscalYear, R.FiscalMonth, FI.Fin_New_AR_Item_Code, TI.Fin_New_AR_Item_Code, FC.Fin_New_AR_CAItem_Code, TC.Fin_New_AR_CAItem_Code, R.Remarks
    FROM Trx_AR_Transfer_Main_Restore R
    LEFT JOIN M_AR_AssetItem_Restore FI ON FI.Fin_AR_Item_Code = R.Fin_From_AR_Item_Code
    LEFT JOIN M_AR_AssetItem_Restore TI ON TI.Fin_AR_Item_Code = R.Fin_To_AR_Item_Code
    LEFT JOIN M_AR_CAItem_Restore FC ON FC.Fin_AR_CAItem_Code = R.Fin_From_AR_CAItem_Code
    LEFT JOIN M_AR_CAItem_Restore TC ON TC.Fin_AR_CAItem_Code = R.Fin_To_AR_CAItem_Code
OPEN curEntry
FETCH NEXT FROM curEntry INTO @OldCode, @FiscalYear, @FiscalMonth, @Fin_From_AR_Item_Code, @Fin_To_AR_Item_Code, @Fin_From_AR_CAItem_Code, @Fin_To_AR_CAItem_Code, @Remarks
WHILE @@FETCH_STATUS = 0
BEGIN
    INSERT INTO Trx_AR_Transfer_Main (CompanyID, FiscalYear, FiscalMonth, Fin_From_AR_Item_Code, Fin_To_AR_Item_Code, Fin_From_AR_CAItem_Code, Fin_To_AR_CAItem_Code, Remarks) VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_From_AR_Item_Code, @Fin_To_AR_Item_Code, @Fin_From_AR_CAItem_Code, @Fin_To_AR_CAItem_Code, @Remarks)
    SET @NewCode = SCOPE_IDENTITY()

    INSERT INTO Trx_AR_Transfer_Detail (Fin_AR_Trsf_Code, DataType, CVAmt, APAmt, ResidualAmt)
    SELECT @NewCode, DataType, CVAmt, APAmt, ResidualAmt FROM Trx_AR_Transfer_Detail_Restore WHERE Fin_AR_Trsf_Code = @OldCode

    FETCH NEXT FROM curEntry INTO @OldCode, @FiscalYear, @FiscalMonth, @Fin_From_AR_Item_Code, @Fin_To_AR_Item_Code, @Fin_From_AR_CAItem_Code, @Fin_To_AR_CAItem_Code, @Remarks
END
CLOSE curEntry
DEALLOCATE curEntry
