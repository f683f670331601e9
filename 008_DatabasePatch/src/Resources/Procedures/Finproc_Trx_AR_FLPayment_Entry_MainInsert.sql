-- Adds the header of one finance-lease payment of an asset item (Trx_AR_FLPayment_Entry_Main); the new row's code goes back to the caller,
-- which then adds the detail rows under it.
ALTER PROCEDURE Finproc_Trx_AR_FLPayment_Entry_MainInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_AR_Item_Code int,
    @TypeofPayment nvarchar(20),
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Trx_AR_FLPayment_Entry_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_Item_Code, TypeofPayment)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_AR_Item_Code, @TypeofPayment)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
