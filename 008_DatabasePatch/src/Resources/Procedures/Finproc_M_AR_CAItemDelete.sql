ALTER PROCEDURE Finproc_M_AR_CAItemDelete
    @Fin_AR_CAItem_Code int
AS
DELETE FROM Trx_AR_RateOfCapitalAllowance WHERE Fin_AR_CAItem_Code = @Fin_AR_CAItem_Code
DELETE FROM M_AR_CAItem WHERE Fin_AR_CAItem_Code = @Fin_AR_CAItem_Code
