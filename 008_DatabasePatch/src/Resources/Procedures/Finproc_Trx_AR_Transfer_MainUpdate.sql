-- Changes the header of one transfer of cost and allowances from one asset item (CA item) to another (Trx_AR_Transfer_Main); the caller has removed its detail rows
-- first and adds them again after this.
ALTER PROCEDURE Finproc_Trx_AR_Transfer_MainUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_From_AR_Item_Code int,
    @Fin_To_AR_Item_Code int,
    @Fin_From_AR_CAItem_Code int,
    @Fin_To_AR_CAItem_Code int,
    @Remarks nvarchar(500),
    @Fin_AR_Trsf_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_Transfer_Main
    SET CompanyID = @CompanyID,
        FiscalYear = @FiscalYear,
        FiscalMonth = @FiscalMonth,
        Fin_From_AR_Item_Code = @Fin_From_AR_Item_Code,
        Fin_To_AR_Item_Code = @Fin_To_AR_Item_Code,
        Fin_From_AR_CAItem_Code = @Fin_From_AR_CAItem_Code,
        Fin_To_AR_CAItem_Code = @Fin_To_AR_CAItem_Code,
        Remarks = @Remarks
    WHERE Fin_AR_Trsf_Code = @Fin_AR_Trsf_Code
END
