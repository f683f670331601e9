ALTER PROCEDURE Finproc_M_AR_AccCodeDeleteValidated
    @Fin_AR_AccCode int,
    @CompanyID int,
    @iCountValidated int = 0 OUTPUT
AS
-- The mapping of the trial balance, the income and expense entries on the account, and the
-- accounts and entries that offset against it.
SET @iCountValidated = 0
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_COAMapping WHERE Fin_AR_AccCode = @Fin_AR_AccCode
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_DeferredIncomeTD WHERE Fin_AR_AccCode = @Fin_AR_AccCode
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_DoubleDeductNonTaxPD WHERE Fin_AR_AccCode = @Fin_AR_AccCode
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_ExpenditureUnrealizedGain WHERE Fin_AR_AccCode = @Fin_AR_AccCode
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_NonBusinessIncome WHERE Fin_AR_AccCode = @Fin_AR_AccCode
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_NonDeductableExpensesPD WHERE Fin_AR_AccCode = @Fin_AR_AccCode
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_NonDeductableExpensesTD WHERE Fin_AR_AccCode = @Fin_AR_AccCode
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM M_AR_AccCode WHERE Fin_AR_Offset_AccCode = @Fin_AR_AccCode
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_NonDeductableExpensesPD WHERE Fin_AR_Offset_AccCode = @Fin_AR_AccCode
