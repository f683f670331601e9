-- Changes the header of one disposal of an asset item (and its CA item; IsDisposalItem: the item goes out of the register for good) (Trx_AR_Disposal_Main); the caller has removed its detail rows
-- first and adds them again after this.
ALTER PROCEDURE Finproc_Trx_AR_Disposal_MainUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_Item_Code int,
    @Fin_AR_CAItem_Code int,
    @Remarks nvarchar(500),
    @Clawback bit,
    @IsDisposalItem bit,
    @Fin_AR_Disposal_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_Disposal_Main
    SET CompanyID = @CompanyID,
        FiscalYear = @FiscalYear,
        FiscalMonth = @FiscalMonth,
        Fin_AR_Item_Code = @Fin_AR_Item_Code,
        Fin_AR_CAItem_Code = @Fin_AR_CAItem_Code,
        Remarks = @Remarks,
        Clawback = @Clawback,
        IsDisposalItem = @IsDisposalItem
    WHERE Fin_AR_Disposal_Code = @Fin_AR_Disposal_Code
END
