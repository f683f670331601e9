ALTER PROCEDURE Finproc_M_CompanyProfileDelete
    @CompanyID nvarchar(100)
AS
DECLARE @iCompanyID int
SET @iCompanyID = CAST(@CompanyID AS int)
-- Clears the company before a restore over it (clsImport.pf_clearData): its rows of every table the
-- restore refills, in the order of M_TableSequence.Fin_DeleteSeq (children before parents); the detail
-- tables without a CompanyID column through their main rows, as the backup (clsExport) reads them.
DELETE FROM Trx_DefferedTaxAssets WHERE CompanyID = @iCompanyID
DELETE FROM Trx_UnderOverProvision WHERE CompanyID = @iCompanyID
DELETE FROM Trx_TaxWrittenDown WHERE CompanyID = @iCompanyID
DELETE FROM Trx_ReinvestmentAllowance WHERE CompanyID = @iCompanyID
DELETE FROM Trx_NonDeductableExpensesTD WHERE CompanyID = @iCompanyID
DELETE FROM Trx_NonDeductableExpensesPD WHERE CompanyID = @iCompanyID
DELETE FROM Trx_NonBusinessIncome WHERE CompanyID = @iCompanyID
DELETE FROM Trx_InvestmentTaxAllowance WHERE CompanyID = @iCompanyID
DELETE FROM Trx_IndustrialAdjustmentAllowance WHERE CompanyID = @iCompanyID
DELETE FROM Trx_ReinvestmentAllowance_Deductible WHERE CompanyID = @iCompanyID
DELETE FROM Trx_IndustrialAdjustmentAllowance_Deductible WHERE CompanyID = @iCompanyID
DELETE FROM Trx_InvestmentTaxAllowance_Deductible WHERE CompanyID = @iCompanyID
DELETE FROM Trx_GroupRelief WHERE CompanyID = @iCompanyID
DELETE FROM Trx_GeneralValue WHERE CompanyID = @iCompanyID
DELETE FROM Trx_FinanceLeaseRepayment_Details WHERE CompanyID = @iCompanyID
DELETE FROM Trx_FinanceLeaseRepayment_Main WHERE CompanyID = @iCompanyID
DELETE FROM Trx_ExpendituresUnrealizedGain WHERE CompanyID = @iCompanyID
DELETE FROM Trx_EquityComponents_Details WHERE CompanyID = @iCompanyID
DELETE FROM Trx_EquityComponents_Main WHERE CompanyID = @iCompanyID
DELETE FROM Trx_DoubleDeductNonTaxPD WHERE CompanyID = @iCompanyID
DELETE FROM Trx_DeferredIncomeTD WHERE CompanyID = @iCompanyID
DELETE FROM Trx_CapitalAllowanceSummary WHERE CompanyID = @iCompanyID
DELETE FROM Trx_CapitalAllowance_SubDetail WHERE CompanyID = @iCompanyID
DELETE FROM Trx_CapitalAllowance_Detail WHERE CompanyID = @iCompanyID
DELETE FROM Trx_CapitalAllowance_Main WHERE CompanyID = @iCompanyID
DELETE FROM Trx_BalanceAllowanceCharges_Details WHERE CompanyID = @iCompanyID
DELETE FROM Trx_BalanceAllowanceCharges_Main WHERE CompanyID = @iCompanyID
DELETE FROM M_TaxRate WHERE CompanyID = @iCompanyID
DELETE FROM M_RateOfCapitalAllowance WHERE CompanyID = @iCompanyID
DELETE FROM M_QualifyingAndNon_Details WHERE CompanyID = @iCompanyID
DELETE FROM M_QualifyingAndNon_Main WHERE CompanyID = @iCompanyID
DELETE FROM M_Period WHERE CompanyID = @iCompanyID
DELETE FROM M_Quater WHERE CompanyID = @iCompanyID
DELETE FROM M_FinanceLeaseCreditor WHERE CompanyID = @iCompanyID
DELETE FROM M_Year WHERE CompanyID = @iCompanyID
DELETE FROM M_SubCategory WHERE CompanyID = @iCompanyID
DELETE FROM M_MainCategory WHERE CompanyID = @iCompanyID
DELETE FROM M_AccCode WHERE CompanyID = @iCompanyID
DELETE FROM M_AuditTeam WHERE CompanyID = @iCompanyID
DELETE FROM M_CompanyProfile WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_FormatExcel_Batch WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_RateOfCapitalAllowance WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_TransferCA WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_ExemptedPioneerIncome WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_PioneerLoss WHERE CompanyID = @iCompanyID
DELETE D FROM Trx_AR_FLPayment_Entry_Detail D INNER JOIN Trx_AR_FLPayment_Entry_Main M ON D.Fin_AR_FLPaymentEntry_Code = M.Fin_AR_FLPaymentEntry_Code WHERE M.CompanyID = @iCompanyID
DELETE FROM Trx_AR_FLPayment_Entry_Main WHERE CompanyID = @iCompanyID
DELETE D FROM Trx_AR_FLEntry_Detail D INNER JOIN Trx_AR_FLEntry_Main M ON D.Fin_AR_FLEntry_Code = M.Fin_AR_FLEntry_Code WHERE M.CompanyID = @iCompanyID
DELETE FROM Trx_AR_FLEntry_Main WHERE CompanyID = @iCompanyID
DELETE D FROM Trx_AR_EquityComponents_Details D INNER JOIN Trx_AR_EquityComponents_Main M ON D.Fin_AR_EquityComponents_Code = M.Fin_AR_EquityComponents_Code WHERE M.CompanyID = @iCompanyID
DELETE FROM Trx_AR_EquityComponents_Main WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_CurrentTax_LiabilitiesAsset_Open WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_PaymentCurrentTax WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_UnderOverProvCurrentTax WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_UnderOverProvDeferTax WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_ReinvestmentAllowance_Deduct WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_InvestmentTaxAllowance_Deduct WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_IndustrialAdjAllowance_Deduct WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_ReinvestmentAllowance WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_InvestmentTaxAllowance WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_IndustrialAdjustmentAllowance WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_GroupRelief WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_DefferedTaxAssetsNotRecog WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_TBImport WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_COAMapping WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_BusinessLoss WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_UtilisationCA WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_NonBusinessIncome WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_ExpenditureUnrealizedGain WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_DoubleDeductNonTaxPD WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_DeferredIncomeTD WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_NonDeductableExpensesTD WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_NonDeductableExpensesPD WHERE CompanyID = @iCompanyID
DELETE FROM Trx_AR_PLBeforeTax WHERE CompanyID = @iCompanyID
DELETE FROM M_AR_AccCode WHERE CompanyID = @iCompanyID
DELETE D FROM Trx_AR_HPEntry_Detail D INNER JOIN Trx_AR_HPEntry_Main M ON D.Fin_AR_HPEntry_Code = M.Fin_AR_HPEntry_Code WHERE M.CompanyID = @iCompanyID
DELETE FROM Trx_AR_HPEntry_Main WHERE CompanyID = @iCompanyID
DELETE D FROM Trx_AR_Disposal_Detail D INNER JOIN Trx_AR_Disposal_Main M ON D.Fin_AR_Disposal_Code = M.Fin_AR_Disposal_Code WHERE M.CompanyID = @iCompanyID
DELETE FROM Trx_AR_Disposal_Main WHERE CompanyID = @iCompanyID
DELETE D FROM Trx_AR_Transfer_Detail D INNER JOIN Trx_AR_Transfer_Main M ON D.Fin_AR_Trsf_Code = M.Fin_AR_Trsf_Code WHERE M.CompanyID = @iCompanyID
DELETE FROM Trx_AR_Transfer_Main WHERE CompanyID = @iCompanyID
DELETE D FROM Trx_AR_CAEntry_Detail D INNER JOIN Trx_AR_CAEntry_Main M ON D.Fin_AR_CAEntry_Code = M.Fin_AR_CAEntry_Code WHERE M.CompanyID = @iCompanyID
DELETE FROM Trx_AR_CAEntry_Main WHERE CompanyID = @iCompanyID
DELETE D FROM Trx_AR_Entry_Detail D INNER JOIN Trx_AR_Entry_Main M ON D.Fin_AR_Entry_Code = M.Fin_AR_Entry_Code WHERE M.CompanyID = @iCompanyID
DELETE FROM Trx_AR_Entry_Main WHERE CompanyID = @iCompanyID
DELETE FROM M_AR_CAItem WHERE CompanyID = @iCompanyID
DELETE FROM M_AR_AssetItem WHERE CompanyID = @iCompanyID
DELETE FROM M_AR_RateOfCapitalAllowance WHERE CompanyID = @iCompanyID
DELETE FROM M_AR_Profile WHERE CompanyID = @iCompanyID
DELETE FROM M_AR_Department WHERE CompanyID = @iCompanyID
DELETE FROM M_AR_Location WHERE CompanyID = @iCompanyID
DELETE FROM M_AR_BizSource WHERE CompanyID = @iCompanyID
DELETE FROM M_AR_SubCategory WHERE CompanyID = @iCompanyID
DELETE FROM M_AR_MainCategory WHERE CompanyID = @iCompanyID
DELETE FROM M_AR_AssetsType WHERE CompanyID = @iCompanyID
