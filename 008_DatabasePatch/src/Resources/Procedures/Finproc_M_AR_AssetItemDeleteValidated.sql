ALTER PROCEDURE Finproc_M_AR_AssetItemDeleteValidated
    @Fin_AR_Item_Code int,
    @CompanyID int,
    @iCountValidated int = 0 OUTPUT
AS
-- The capital allowance items of the asset item and its entries, disposals, equity components,
-- finance leases and transfers.
SET @iCountValidated = 0
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM M_AR_CAItem WHERE Fin_AR_Item_Code = @Fin_AR_Item_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_Entry_Main WHERE Fin_AR_Item_Code = @Fin_AR_Item_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_Disposal_Main WHERE Fin_AR_Item_Code = @Fin_AR_Item_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_EquityComponents_Main WHERE Fin_AR_Item_Code = @Fin_AR_Item_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_FLEntry_Main WHERE Fin_AR_Item_Code = @Fin_AR_Item_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_FLPayment_Entry_Main WHERE Fin_AR_Item_Code = @Fin_AR_Item_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_Transfer_Main WHERE Fin_From_AR_Item_Code = @Fin_AR_Item_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_Transfer_Main WHERE Fin_To_AR_Item_Code = @Fin_AR_Item_Code
