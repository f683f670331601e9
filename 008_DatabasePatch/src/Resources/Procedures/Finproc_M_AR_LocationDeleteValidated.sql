ALTER PROCEDURE Finproc_M_AR_LocationDeleteValidated
    @Fin_AR_Location_Code int,
    @CompanyID int,
    @iCountValidated int = 0 OUTPUT
AS
-- The asset items, the company's AR profile and the income and expense entries that still use it.
SET @iCountValidated = 0
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM M_AR_AssetItem WHERE Fin_AR_Location_Code = @Fin_AR_Location_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM M_AR_Profile WHERE Fin_AR_Location_Code = @Fin_AR_Location_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_COAMapping WHERE Fin_AR_Location_Code = @Fin_AR_Location_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_DeferredIncomeTD WHERE Fin_AR_Location_Code = @Fin_AR_Location_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_DoubleDeductNonTaxPD WHERE Fin_AR_Location_Code = @Fin_AR_Location_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_ExpenditureUnrealizedGain WHERE Fin_AR_Location_Code = @Fin_AR_Location_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_NonBusinessIncome WHERE Fin_AR_Location_Code = @Fin_AR_Location_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_NonDeductableExpensesPD WHERE Fin_AR_Location_Code = @Fin_AR_Location_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_NonDeductableExpensesTD WHERE Fin_AR_Location_Code = @Fin_AR_Location_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_PLBeforeTax WHERE Fin_AR_Location_Code = @Fin_AR_Location_Code
