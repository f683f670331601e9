Option Strict On
Option Explicit On


Namespace My.Resources

    'The program's images (My.Resources); each name the code uses, all blank placeholders (Resources.resx).
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("FinDefTax.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property ActivateLogo400() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ActivateLogo400", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Batch() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Batch", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BatchDelete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BatchDelete", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property COA_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COA_2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property COA_3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COA_3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property COA_4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COA_4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FormatExcelTool() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FormatExcelTool", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IS_Sophisticpercentage_sign_48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IS_Sophisticpercentage_sign_48", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M_AuditTeam() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M_AuditTeam", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M_CapitalAllowance() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M_CapitalAllowance", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M_CompanyProfile() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M_CompanyProfile", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M_ComputationDepreciation() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M_ComputationDepreciation", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M_FinanceLeaseCreditor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M_FinanceLeaseCreditor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M_GroupAccess() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M_GroupAccess", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M_LoginTool() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M_LoginTool", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M_MainCategory() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M_MainCategory", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M_Period() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M_Period", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M_QualifyingAndNon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M_QualifyingAndNon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M_ReportReferenceNo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M_ReportReferenceNo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M_SubCategory() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M_SubCategory", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M_TaxRate() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M_TaxRate", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M_Transfer() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M_Transfer", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M_UserGroup() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M_UserGroup", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M_UserUtility() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M_UserUtility", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property M_user() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("M_user", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PreviewRpt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PreviewRpt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RegionSubGroup() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RegionSubGroup", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Report() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Report", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Rpt_BalancingAllowanceCharges() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rpt_BalancingAllowanceCharges", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Rpt_CapitalAllowance() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rpt_CapitalAllowance", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Rpt_ChargeableIncome() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rpt_ChargeableIncome", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Rpt_DeferredTaxationSum() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rpt_DeferredTaxationSum", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Rpt_EquityMovement() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rpt_EquityMovement", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Rpt_FinanceLeaseCreditor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rpt_FinanceLeaseCreditor", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Rpt_QualifyingAndNon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rpt_QualifyingAndNon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Rpt_Schedule0() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rpt_Schedule0", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Rpt_TaxationSummary() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rpt_TaxationSummary", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SubCategory() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SubCategory", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property T_CapitalAllowanceDetail() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T_CapitalAllowanceDetail", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property T_GenerateTemplate() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T_GenerateTemplate", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property T_ImportQualifyingAndNon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T_ImportQualifyingAndNon", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_BalancingAllowanceCharges() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_BalancingAllowanceCharges", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_BusinessLosses() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_BusinessLosses", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_CapitalAllowanceDetail() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_CapitalAllowanceDetail", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_CapitalAllowanceSum() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_CapitalAllowanceSum", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_CurrentTaxLiabilities() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_CurrentTaxLiabilities", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_DeferredIncome() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_DeferredIncome", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_DeferredTaxLiabilities() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_DeferredTaxLiabilities", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_DefferedTaxAssets() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_DefferedTaxAssets", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_DoubleDeductNonTax() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_DoubleDeductNonTax", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_EquityComponent() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_EquityComponent", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_ExpendituresUnrealisedGain() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_ExpendituresUnrealisedGain", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_GroupRelief() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_GroupRelief", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_IndustrialAdjustmentAllowance() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_IndustrialAdjustmentAllowance", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_IndustrialAdjustmentAllowance_Deductible() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_IndustrialAdjustmentAllowance_Deductible", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_InvestmentTaxAllowance() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_InvestmentTaxAllowance", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_InvestmentTaxAllowance_Deductible() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_InvestmentTaxAllowance_Deductible", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_NonBusinessIncome() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_NonBusinessIncome", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_NonDeductibleExpensesPD() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_NonDeductibleExpensesPD", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_NonDeductibleExpensesTD() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_NonDeductibleExpensesTD", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_PaymentRecoveryTax() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_PaymentRecoveryTax", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_ProfitLossBeforeTax() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_ProfitLossBeforeTax", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_ReinvestmentAllowance() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_ReinvestmentAllowance", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_ReinvestmentAllowance_Deductible() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_ReinvestmentAllowance_Deductible", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_RepaymentSettlement() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_RepaymentSettlement", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_Sec108TaxCredit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_Sec108TaxCredit", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_TaxWrittenDown() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_TaxWrittenDown", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_UnderOverProvision() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_UnderOverProvision", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trx_UnderOverProvisionTaxation() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Trx_UnderOverProvisionTaxation", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_next_48_hot() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrow_next_48_hot", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gear_config_48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gear_config_48", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property hpoint_right() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hpoint_right", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property industry_config_48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("industry_config_48", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sendcontactdetails() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sendcontactdetails", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sign_percentage_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sign_percentage_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
