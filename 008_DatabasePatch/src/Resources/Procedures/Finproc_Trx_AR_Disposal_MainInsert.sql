-- Adds the header of one disposal of an asset item (and its CA item; IsDisposalItem: the item goes out of the register for good) (Trx_AR_Disposal_Main); the new row's code goes back to the caller,
-- which then adds the detail rows under it.
ALTER PROCEDURE Finproc_Trx_AR_Disposal_MainInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_Item_Code int,
    @Fin_AR_CAItem_Code int,
    @Remarks nvarchar(500),
    @Clawback bit,
    @IsDisposalItem bit,
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Trx_AR_Disposal_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_Item_Code, Fin_AR_CAItem_Code, Remarks, Clawback, IsDisposalItem)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_Item_Code, @Fin_AR_CAItem_Code, @Remarks, @Clawback, @IsDisposalItem)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
