ALTER PROCEDURE Finproc_Trx_AR_HPEntry_RestoreInsert
    @CompanyID int
AS
-- Restore (clsImport): each entry of the backup (bulk-copied into Trx_AR_HPEntry_Main_Restore and Trx_AR_HPEntry_Detail_Restore)
-- becomes a new entry of the company, its CA item given its new code (M_AR_CAItem_Restore), with its detail
-- rows under the new entry code.
DECLARE @OldCode int, @NewCode int, @FiscalYear nvarchar(20), @FiscalMonth nvarchar(20), @Fin_AR_CAItem_Code int

DECLARE curEntry CURSOR FOR
    SELECT R.Fin_AR_HPEntry_Code, R.FiscalYear, R.FiscalMonth, ISNULL(C.Fin_New_AR_CAItem_Code, 0)
    FROM Trx_AR_HPEntry_Main_Restore R
    LEFT JOIN M_AR_CAItem_Restore C ON C.Fin_AR_CAItem_Code = R.Fin_AR_CAItem_Code
OPEN curEntry
FETCH NEXT FROM curEntry INTO @OldCode, @FiscalYear, @FiscalMonth, @Fin_AR_CAItem_Code
WHILE @@FETCH_STATUS = 0
BEGIN
    INSERT INTO Trx_AR_HPEntry_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_CAItem_Code) VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_CAItem_Code)
    SET @NewCode = SCOPE_IDENTITY()

    INSERT INTO Trx_AR_HPEntry_Detail (Fin_AR_HPEntry_Code, DataType, PrincipleAmt, InterestSuspenceAmt)
    SELECT @NewCode, DataType, PrincipleAmt, InterestSuspenceAmt FROM Trx_AR_HPEntry_Detail_Restore WHERE Fin_AR_HPEntry_Code = @OldCode

    FETCH NEXT FROM curEntry INTO @OldCode, @FiscalYear, @FiscalMonth, @Fin_AR_CAItem_Code
END
CLOSE curEntry
DEALLOCATE curEntry
