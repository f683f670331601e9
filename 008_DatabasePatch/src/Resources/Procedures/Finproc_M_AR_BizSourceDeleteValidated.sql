ALTER PROCEDURE Finproc_M_AR_BizSourceDeleteValidated
    @Fin_AR_BizSource_Code int,
    @CompanyID int,
    @iCountValidated int = 0 OUTPUT
AS
-- The asset items, the company's AR profile and every entry of the business source, including the
-- transfers of capital allowance from and to it.
SET @iCountValidated = 0
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM M_AR_AssetItem WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM M_AR_Profile WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_BusinessLoss WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_COAMapping WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_CurrentTax_LiabilitiesAsset_Open WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_DeferredIncomeTD WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_DefferedTaxAssetsNotRecog WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_DoubleDeductNonTaxPD WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_ExemptedPioneerIncome WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_ExpenditureUnrealizedGain WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_GroupRelief WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_IndustrialAdjAllowance_Deduct WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_IndustrialAdjustmentAllowance WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_InvestmentTaxAllowance WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_InvestmentTaxAllowance_Deduct WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_NonBusinessIncome WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_NonDeductableExpensesPD WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_NonDeductableExpensesTD WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_PLBeforeTax WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_PaymentCurrentTax WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_PioneerLoss WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_ReinvestmentAllowance WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_ReinvestmentAllowance_Deduct WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_UnderOverProvCurrentTax WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_UnderOverProvDeferTax WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_UtilisationCA WHERE Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_TransferCA WHERE Fin_AR_From_BizSource_Code = @Fin_AR_BizSource_Code
SELECT @iCountValidated = @iCountValidated + COUNT(*) FROM Trx_AR_TransferCA WHERE Fin_AR_To_BizSource_Code = @Fin_AR_BizSource_Code
