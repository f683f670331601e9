ALTER PROCEDURE Finproc_M_AR_CAItemDeleteValidated
    @Fin_AR_CAItem_Code int,
    @CompanyID int,
    @iCountValidated int = 0 OUTPUT
AS
-- The capital allowance entries, hire purchases, disposals and transfers of the item.
SET @iCountValidated = 0
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_CAEntry_Main WHERE Fin_AR_CAItem_Code = @Fin_AR_CAItem_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_HPEntry_Main WHERE Fin_AR_CAItem_Code = @Fin_AR_CAItem_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_Disposal_Main WHERE Fin_AR_CAItem_Code = @Fin_AR_CAItem_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_Transfer_Main WHERE Fin_From_AR_CAItem_Code = @Fin_AR_CAItem_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_Transfer_Main WHERE Fin_To_AR_CAItem_Code = @Fin_AR_CAItem_Code
