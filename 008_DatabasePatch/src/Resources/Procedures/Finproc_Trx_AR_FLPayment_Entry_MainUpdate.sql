-- Changes the header of one finance-lease payment of an asset item (Trx_AR_FLPayment_Entry_Main); the caller has removed its detail rows
-- first and adds them again after this.
ALTER PROCEDURE Finproc_Trx_AR_FLPayment_Entry_MainUpdate
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_Item_Code int,
    @TypeofPayment nvarchar(20),
    @Fin_AR_FLPaymentEntry_Code int
)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE Trx_AR_FLPayment_Entry_Main
    SET CompanyID = @CompanyID,
        FiscalYear = @FiscalYear,
        FiscalMonth = @FiscalMonth,
        Fin_AR_Item_Code = @Fin_AR_Item_Code,
        TypeofPayment = @TypeofPayment
    WHERE Fin_AR_FLPaymentEntry_Code = @Fin_AR_FLPaymentEntry_Code
END
