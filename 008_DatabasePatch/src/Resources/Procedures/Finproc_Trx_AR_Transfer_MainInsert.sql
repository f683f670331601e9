-- Adds the header of one transfer of cost and allowances from one asset item (CA item) to another (Trx_AR_Transfer_Main); the new row's code goes back to the caller,
-- which then adds the detail rows under it.
ALTER PROCEDURE Finproc_Trx_AR_Transfer_MainInsert
(
    @CompanyID int,
    @FiscalYear nvarchar(20),
    @FiscalMonth nvarchar(20),
    @Fin_From_AR_Item_Code int,
    @Fin_To_AR_Item_Code int,
    @Fin_From_AR_CAItem_Code int,
    @Fin_To_AR_CAItem_Code int,
    @Remarks nvarchar(500),
    @Fin_AR_Trx_ReturnCode int OUTPUT
)
AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO Trx_AR_Transfer_Main (CompanyID, FiscalYear, FiscalMonth, Fin_From_AR_Item_Code, Fin_To_AR_Item_Code, Fin_From_AR_CAItem_Code, Fin_To_AR_CAItem_Code, Remarks)
    VALUES (@CompanyID, @FiscalYear, @FiscalMonth, @Fin_From_AR_Item_Code, @Fin_To_AR_Item_Code, @Fin_From_AR_CAItem_Code, @Fin_To_AR_CAItem_Code, @Remarks)

    SET @Fin_AR_Trx_ReturnCode = SCOPE_IDENTITY()
END
