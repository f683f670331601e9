Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DatabasePatch.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized string similar to declare @x nvarchar(max)
        '''
        '''select @x = dbtype from dbversion 
        '''where databasename = &apos;findef&apos; and userid = -1
        '''and @x like &apos;finproc_3.4.0_%&apos;
        '''
        '''if @@error != 0 or @@rowcount = 0
        '''	raiserror(&apos;Invalid database version&apos;, 16, 1)
        '''else
        '''	select * from dbversion 
        '''	where databasename = &apos;findef&apos; and userid = -1
        '''	and @x like &apos;finproc_3.4.0_%&apos;.
        '''</summary>
        Friend ReadOnly Property CheckPreviousVersion() As String
            Get
                Return ResourceManager.GetString("CheckPreviousVersion", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property DATDefaultValue() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("DATDefaultValue", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property Fin_WorkFlow() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Fin_WorkFlow", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property FinDeferTax() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("FinDeferTax", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property FinDeferTaxNetwork() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("FinDeferTaxNetwork", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property FinDefTax() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("FinDefTax", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FinDefTaxLogo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FinDefTaxLogo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FinLogo1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FinLogo1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_M_CompanyProfileDelete&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_M_CompanyProfileDelete
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_M_CompanyProfileDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_M_CompanyProfileDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_M_CompanyProfileInsert &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_M_CompanyProfileInsert
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_M_CompanyProfileInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_CompanyProfileInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_M_CompanyProfileUpdate &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_M_CompanyProfileUpdate
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_M_CompanyProfileUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_M_CompanyProfileUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_M_ComputationDepreciation_Select &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_M_ComputationDepreciation_Select
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_M_ComputationDepreciation_Select() As String
            Get
                Return ResourceManager.GetString("Finproc_M_ComputationDepreciation_Select", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_M_ComputationDepreciation_Select_Create &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_M_ComputationDepreciation_Select_Create
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_M_ComputationDepreciation_Select_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_ComputationDepreciation_Select_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_M_SubCategoryInsert &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_M_SubCategoryInsert
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_M_SubCategoryInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_SubCategoryInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_M_SubCategoryReport &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_M_SubCategoryReport
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_M_SubCategoryReport() As String
            Get
                Return ResourceManager.GetString("Finproc_M_SubCategoryReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_M_SubCategoryUpdate &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_M_SubCategoryUpdate
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_M_SubCategoryUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_M_SubCategoryUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_M_UserInsert&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_M_UserInsert
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_M_UserInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_UserInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_BalancingAllowanceCharges &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_BalancingAllowanceCharges
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_BalancingAllowanceCharges() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_BalancingAllowanceCharges", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_ComputationIncome &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_ComputationIncome 
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_ComputationIncome() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_ComputationIncome", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_CurrentTaxationLiabilities &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_CurrentTaxationLiabilities
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_CurrentTaxationLiabilities() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_CurrentTaxationLiabilities", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_DeferredIncome &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_DeferredIncome
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_DeferredIncome() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_DeferredIncome", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_EquityComponents_Movement &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_EquityComponents_Movement
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_EquityComponents_Movement() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_EquityComponents_Movement", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_EquityComponents_Summary_Movement &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_EquityComponents_Summary_Movement
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_EquityComponents_Summary_Movement() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_EquityComponents_Summary_Movement", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_ExpendituresUnrealisedGain &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_ExpendituresUnrealisedGain 
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_ExpendituresUnrealisedGain() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_ExpendituresUnrealisedGain", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_FinanceLeaseCreditor &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_FinanceLeaseCreditor
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_FinanceLeaseCreditor() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_FinanceLeaseCreditor", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_IndustrialAdjustmentAllowance &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_IndustrialAdjustmentAllowance
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_IndustrialAdjustmentAllowance() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_IndustrialAdjustmentAllowance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_IndustrialAdjustmentAllowanceDeductible &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_IndustrialAdjustmentAllowanceDeductible
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_IndustrialAdjustmentAllowanceDeductible() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_IndustrialAdjustmentAllowanceDeductible", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_IndustrialAdjustmentAllowanceDeductible_Create &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_IndustrialAdjustmentAllowanceDeductible_Create
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_IndustrialAdjustmentAllowanceDeductible_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_IndustrialAdjustmentAllowanceDeductible_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_InvestmentTaxAllowance &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_InvestmentTaxAllowance
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_InvestmentTaxAllowance() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_InvestmentTaxAllowance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_InvestmentTaxAllowanceDeductible &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_InvestmentTaxAllowanceDeductible
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_InvestmentTaxAllowanceDeductible() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_InvestmentTaxAllowanceDeductible", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_InvestmentTaxAllowanceDeductible_Create &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_InvestmentTaxAllowanceDeductible_Create
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_InvestmentTaxAllowanceDeductible_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_InvestmentTaxAllowanceDeductible_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_NonBusinessIncome &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_NonBusinessIncome
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_NonBusinessIncome() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_NonBusinessIncome", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_NonDeductibleExpensesTD &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_NonDeductibleExpensesTD
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_NonDeductibleExpensesTD() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_NonDeductibleExpensesTD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_QualifyingSummary &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_QualifyingSummary
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_QualifyingSummary() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_QualifyingSummary", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_ReinvestmentAllowance &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_ReinvestmentAllowance
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_ReinvestmentAllowance() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_ReinvestmentAllowance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_ReinvestmentAllowanceDeductible &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_ReinvestmentAllowanceDeductible
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_ReinvestmentAllowanceDeductible() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_ReinvestmentAllowanceDeductible", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_ReinvestmentAllowanceDeductible_Create &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_ReinvestmentAllowanceDeductible_Create
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_ReinvestmentAllowanceDeductible_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_ReinvestmentAllowanceDeductible_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_ScheduleCapitalAllowances &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_ScheduleCapitalAllowances
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_ScheduleCapitalAllowances() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_ScheduleCapitalAllowances", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_ScheduleO &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_ScheduleO
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_ScheduleO() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_ScheduleO", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_ScheduleP1 &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_ScheduleP1
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_ScheduleP1() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_ScheduleP1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_ScheduleP1Summary &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_ScheduleP1Summary
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_ScheduleP1Summary() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_ScheduleP1Summary", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_Section108 &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_Section108
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_Section108() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_Section108", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_SummaryeCapitalAllowances &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_SummaryeCapitalAllowances 
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_SummaryeCapitalAllowances() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_SummaryeCapitalAllowances", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_TaxWrittenDown &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_TaxWrittenDown
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_TaxWrittenDown() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_TaxWrittenDown", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Rpt_UtilisationCapitalAllowance &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Rpt_UtilisationCapitalAllowance
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Rpt_UtilisationCapitalAllowance() As String
            Get
                Return ResourceManager.GetString("Finproc_Rpt_UtilisationCapitalAllowance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_ShrinkDBSize&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_ShrinkDBSize
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_ShrinkDBSize() As String
            Get
                Return ResourceManager.GetString("Finproc_ShrinkDBSize", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_CapitalAllowance_DetailInsert&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_CapitalAllowance_DetailInsert
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_CapitalAllowance_DetailInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_CapitalAllowance_DetailInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_CapitalAllowance_DetailUpdate&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_CapitalAllowance_DetailUpdate
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_CapitalAllowance_DetailUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_CapitalAllowance_DetailUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_CapitalAllowances_Details_Computation&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_CapitalAllowances_Details_Computation
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_CapitalAllowances_Details_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_CapitalAllowances_Details_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_CapitalAllowanceSummary_Computation&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_CapitalAllowanceSummary_Computation
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_CapitalAllowanceSummary_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_CapitalAllowanceSummary_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_CurrentTaxLiabilities_Computation&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_CurrentTaxLiabilities_Computation
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_CurrentTaxLiabilities_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_CurrentTaxLiabilities_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_IndustrialAdjustmentAllowance_Deductible_Computation&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_IndustrialAdjustmentAllowance_Deductible_Computation 
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_IndustrialAdjustmentAllowance_Deductible_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_IndustrialAdjustmentAllowance_Deductible_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_IndustrialAdjustmentAllowance_Deductible_Computation_Create&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_IndustrialAdjustmentAllowance_Deductible_Computation_Create
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_IndustrialAdjustmentAllowance_Deductible_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_IndustrialAdjustmentAllowance_Deductible_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleDelete&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleDelete
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleDelete_Create &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleDelete_Create
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleInsert&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleInsert
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleInsert_Create&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleInsert_Create
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleUpdate&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleUpdate
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleUpdate_Create&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleUpdate_Create
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_IndustrialAdjustmentAllowance_DeductibleUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_InvestmentTaxAllowance_Deductible_Computation&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_InvestmentTaxAllowance_Deductible_Computation 
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_InvestmentTaxAllowance_Deductible_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_InvestmentTaxAllowance_Deductible_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_InvestmentTaxAllowance_Deductible_Computation_Create&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_InvestmentTaxAllowance_Deductible_Computation_Create 
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_InvestmentTaxAllowance_Deductible_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_InvestmentTaxAllowance_Deductible_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_InvestmentTaxAllowance_DeductibleDelete&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_InvestmentTaxAllowance_DeductibleDelete
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_InvestmentTaxAllowance_DeductibleDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_InvestmentTaxAllowance_DeductibleDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_InvestmentTaxAllowance_DeductibleDelete_Create&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_InvestmentTaxAllowance_DeductibleDelete_Create
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_InvestmentTaxAllowance_DeductibleDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_InvestmentTaxAllowance_DeductibleDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_InvestmentTaxAllowance_DeductibleInsert&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_InvestmentTaxAllowance_DeductibleInsert
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_InvestmentTaxAllowance_DeductibleInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_InvestmentTaxAllowance_DeductibleInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_InvestmentTaxAllowance_DeductibleInsert_Create&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_InvestmentTaxAllowance_DeductibleInsert_Create
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_InvestmentTaxAllowance_DeductibleInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_InvestmentTaxAllowance_DeductibleInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_InvestmentTaxAllowance_DeductibleUpdate&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_InvestmentTaxAllowance_DeductibleUpdate
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_InvestmentTaxAllowance_DeductibleUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_InvestmentTaxAllowance_DeductibleUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_InvestmentTaxAllowance_DeductibleUpdate_Create&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_InvestmentTaxAllowance_DeductibleUpdate_Create
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_InvestmentTaxAllowance_DeductibleUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_InvestmentTaxAllowance_DeductibleUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_ReinvestmentAllowance_Deductible_Computation&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_ReinvestmentAllowance_Deductible_Computation 
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_ReinvestmentAllowance_Deductible_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_ReinvestmentAllowance_Deductible_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_ReinvestmentAllowance_Deductible_Computation_Create&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_ReinvestmentAllowance_Deductible_Computation_Create
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_ReinvestmentAllowance_Deductible_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_ReinvestmentAllowance_Deductible_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_ReinvestmentAllowance_DeductibleDelete&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_ReinvestmentAllowance_DeductibleDelete
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_ReinvestmentAllowance_DeductibleDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_ReinvestmentAllowance_DeductibleDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_ReinvestmentAllowance_DeductibleDelete_Create&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_ReinvestmentAllowance_DeductibleDelete_Create
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_ReinvestmentAllowance_DeductibleDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_ReinvestmentAllowance_DeductibleDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_ReinvestmentAllowance_DeductibleInsert&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_ReinvestmentAllowance_DeductibleInsert
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_ReinvestmentAllowance_DeductibleInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_ReinvestmentAllowance_DeductibleInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_ReinvestmentAllowance_DeductibleInsert_Create&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_ReinvestmentAllowance_DeductibleInsert_Create
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_ReinvestmentAllowance_DeductibleInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_ReinvestmentAllowance_DeductibleInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_ReinvestmentAllowance_DeductibleUpdate&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_ReinvestmentAllowance_DeductibleUpdate
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_ReinvestmentAllowance_DeductibleUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_ReinvestmentAllowance_DeductibleUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_ReinvestmentAllowance_DeductibleUpdate_Create&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_ReinvestmentAllowance_DeductibleUpdate_Create
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_ReinvestmentAllowance_DeductibleUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_ReinvestmentAllowance_DeductibleUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_Trx_TaxWrittenDown_Computation&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_Trx_TaxWrittenDown_Computation
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_TaxWrittenDown_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_TaxWrittenDown_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Finproc_YearEnd_Summary &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Finproc_YearEnd_Summary
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Finproc_YearEnd_Summary() As String
            Get
                Return ResourceManager.GetString("Finproc_YearEnd_Summary", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property FMergeControl() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("FMergeControl", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property FMergerReport() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("FMergerReport", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property LanleTor() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("LanleTor", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property FMergeUtilities() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("FMergeUtilities", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property FMergeWizard() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("FMergeWizard", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property ImportCapitalAllowanceDetail() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ImportCapitalAllowanceDetail", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property ImportQualiAndNon() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ImportQualiAndNon", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Invalid File location..
        '''</summary>
        Friend ReadOnly Property InvalidLocation() As String
            Get
                Return ResourceManager.GetString("InvalidLocation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_CapitalAllowance_Summary &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_CapitalAllowance_Summary 
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_CapitalAllowance_Summary() As String
            Get
                Return ResourceManager.GetString("Movement_CapitalAllowance_Summary", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_CapitalAllowanceBF_Summary &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_CapitalAllowanceBF_Summary 
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_CapitalAllowanceBF_Summary() As String
            Get
                Return ResourceManager.GetString("Movement_CapitalAllowanceBF_Summary", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_DeferredIncome&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_DeferredIncome
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_DeferredIncome() As String
            Get
                Return ResourceManager.GetString("Movement_DeferredIncome", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_ExpendituresUnrealizedGain&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_ExpendituresUnrealizedGain
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_ExpendituresUnrealizedGain() As String
            Get
                Return ResourceManager.GetString("Movement_ExpendituresUnrealizedGain", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_M_ComputationDepreciation_Select &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_M_ComputationDepreciation_Select 
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_M_ComputationDepreciation_Select() As String
            Get
                Return ResourceManager.GetString("Movement_M_ComputationDepreciation_Select", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_M_ComputationDepreciation_Select_Create &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_M_ComputationDepreciation_Select_Create
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_M_ComputationDepreciation_Select_Create() As String
            Get
                Return ResourceManager.GetString("Movement_M_ComputationDepreciation_Select_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_M_QualifyingAndNon &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_M_QualifyingAndNon
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_M_QualifyingAndNon() As String
            Get
                Return ResourceManager.GetString("Movement_M_QualifyingAndNon", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_maxFiscalPeriod &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_maxFiscalPeriod
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_maxFiscalPeriod() As String
            Get
                Return ResourceManager.GetString("Movement_maxFiscalPeriod", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_NonBussinessIncome&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_NonBussinessIncome 
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_NonBussinessIncome() As String
            Get
                Return ResourceManager.GetString("Movement_NonBussinessIncome", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_NonDeductibleExpensesTD&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_NonDeductibleExpensesTD
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_NonDeductibleExpensesTD() As String
            Get
                Return ResourceManager.GetString("Movement_NonDeductibleExpensesTD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_prevFiscalPeriod &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_prevFiscalPeriod
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_prevFiscalPeriod() As String
            Get
                Return ResourceManager.GetString("Movement_prevFiscalPeriod", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_prevFiscalYear &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_prevFiscalYear
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_prevFiscalYear() As String
            Get
                Return ResourceManager.GetString("Movement_prevFiscalYear", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_Rpt_QualifyingSummaryFinanceLease&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_Rpt_QualifyingSummaryFinanceLease 
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_Rpt_QualifyingSummaryFinanceLease() As String
            Get
                Return ResourceManager.GetString("Movement_Rpt_QualifyingSummaryFinanceLease", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_ScheduleO &apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_ScheduleO
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_ScheduleO() As String
            Get
                Return ResourceManager.GetString("Movement_ScheduleO", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_TaxWrittenDown&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_TaxWrittenDown 
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_TaxWrittenDown() As String
            Get
                Return ResourceManager.GetString("Movement_TaxWrittenDown", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_Trx_BusinessLosses_Computation&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_Trx_BusinessLosses_Computation 
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_Trx_BusinessLosses_Computation() As String
            Get
                Return ResourceManager.GetString("Movement_Trx_BusinessLosses_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_Trx_CurrentTaxLiabilities_Computation&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_Trx_CurrentTaxLiabilities_Computation 
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_Trx_CurrentTaxLiabilities_Computation() As String
            Get
                Return ResourceManager.GetString("Movement_Trx_CurrentTaxLiabilities_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_Trx_DeferredTaxLiabilities_Computation&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_Trx_DeferredTaxLiabilities_Computation 
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_Trx_DeferredTaxLiabilities_Computation() As String
            Get
                Return ResourceManager.GetString("Movement_Trx_DeferredTaxLiabilities_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_Trx_EquityComponent&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_Trx_EquityComponent 
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_Trx_EquityComponent() As String
            Get
                Return ResourceManager.GetString("Movement_Trx_EquityComponent", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to if (object_id(&apos;Movement_Trx_FinanceLeaseRepayment&apos;) &lt;&gt; 0)
        '''	DROP PROCEDURE Movement_Trx_FinanceLeaseRepayment
        '''UPDATE DBVersion SET DBType = &apos;Finproc_3.1.0_001&apos; Where DatabaseName = &apos;Findef&apos; AND UserID = -1.
        '''</summary>
        Friend ReadOnly Property Movement_Trx_FinanceLeaseRepayment() As String
            Get
                Return ResourceManager.GetString("Movement_Trx_FinanceLeaseRepayment", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to No database connection.
        '''</summary>
        Friend ReadOnly Property NoDbConnection() As String
            Get
                Return ResourceManager.GetString("NoDbConnection", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Patch() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Patch", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Patch query failed.
        '''</summary>
        Friend ReadOnly Property PatchFailed() As String
            Get
                Return ResourceManager.GetString("PatchFailed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Patch query success.
        '''</summary>
        Friend ReadOnly Property PatchSuccess() As String
            Get
                Return ResourceManager.GetString("PatchSuccess", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_ClearTrxData() As String
            Get
                Return ResourceManager.GetString("Finproc_ClearTrxData", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AccCodeInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AccCodeInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AccCodeUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AccCodeUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AccCodeDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AccCodeDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AccCodeDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AccCodeDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AccCodeDeleteValidated() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AccCodeDeleteValidated", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AccCodeDeleteValidated_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AccCodeDeleteValidated_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AccCodeInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AccCodeInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AccCodeInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AccCodeInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AccCodeUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AccCodeUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AccCodeUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AccCodeUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AssetItemDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AssetItemDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AssetItemDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AssetItemDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AssetItemDeleteValidated() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AssetItemDeleteValidated", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AssetItemDeleteValidated_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AssetItemDeleteValidated_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AssetItemInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AssetItemInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AssetItemInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AssetItemInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AssetItemUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AssetItemUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AssetItemUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AssetItemUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AssetsTypeDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AssetsTypeDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AssetsTypeDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AssetsTypeDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AssetsTypeInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AssetsTypeInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AssetsTypeInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AssetsTypeInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AssetsTypeUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AssetsTypeUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_AssetsTypeUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_AssetsTypeUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_BizSourceDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_BizSourceDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_BizSourceDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_BizSourceDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_BizSourceDeleteValidated() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_BizSourceDeleteValidated", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_BizSourceDeleteValidated_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_BizSourceDeleteValidated_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_BizSourceInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_BizSourceInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_BizSourceInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_BizSourceInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_BizSourceUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_BizSourceUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_BizSourceUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_BizSourceUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_CAItemDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_CAItemDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_CAItemDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_CAItemDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_CAItemDeleteValidated() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_CAItemDeleteValidated", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_CAItemDeleteValidated_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_CAItemDeleteValidated_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_CAItemInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_CAItemInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_CAItemInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_CAItemInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_CAItemUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_CAItemUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_CAItemUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_CAItemUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_DepartmentDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_DepartmentDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_DepartmentDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_DepartmentDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_DepartmentDeleteValidated() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_DepartmentDeleteValidated", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_DepartmentDeleteValidated_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_DepartmentDeleteValidated_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_DepartmentInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_DepartmentInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_DepartmentInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_DepartmentInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_DepartmentUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_DepartmentUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_DepartmentUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_DepartmentUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_LocationDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_LocationDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_LocationDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_LocationDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_LocationDeleteValidated() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_LocationDeleteValidated", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_LocationDeleteValidated_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_LocationDeleteValidated_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_LocationInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_LocationInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_LocationInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_LocationInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_LocationUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_LocationUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_LocationUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_LocationUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_MainCategoryDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_MainCategoryDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_MainCategoryDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_MainCategoryDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_MainCategoryInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_MainCategoryInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_MainCategoryInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_MainCategoryInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_MainCategoryUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_MainCategoryUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_MainCategoryUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_MainCategoryUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_ProfileInsertUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_ProfileInsertUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_ProfileInsertUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_ProfileInsertUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_ProfileSelect() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_ProfileSelect", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_ProfileSelect_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_ProfileSelect_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_RateOfCapitalAllowanceDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_RateOfCapitalAllowanceDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_RateOfCapitalAllowanceDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_RateOfCapitalAllowanceDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_RateOfCapitalAllowanceDeleteValidated() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_RateOfCapitalAllowanceDeleteValidated", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_RateOfCapitalAllowanceDeleteValidated_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_RateOfCapitalAllowanceDeleteValidated_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_RateOfCapitalAllowanceInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_RateOfCapitalAllowanceInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_RateOfCapitalAllowanceInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_RateOfCapitalAllowanceInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_RateOfCapitalAllowanceUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_RateOfCapitalAllowanceUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_RateOfCapitalAllowanceUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_RateOfCapitalAllowanceUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_SubCategoryDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_SubCategoryDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_SubCategoryDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_SubCategoryDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_SubCategoryDeleteValidated() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_SubCategoryDeleteValidated", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_SubCategoryDeleteValidated_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_SubCategoryDeleteValidated_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_SubCategoryInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_SubCategoryInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_SubCategoryInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_SubCategoryInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_SubCategoryUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_SubCategoryUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_AR_SubCategoryUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_AR_SubCategoryUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_GroupAccessDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_M_GroupAccessDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_GroupAccessDeleteSec() As String
            Get
                Return ResourceManager.GetString("Finproc_M_GroupAccessDeleteSec", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_New_GroupAccessDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_M_New_GroupAccessDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_New_GroupAccessDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_New_GroupAccessDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_New_GroupAccessInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_New_GroupAccessInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_New_GroupAccessInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_New_GroupAccessInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_New_UserGroupDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_M_New_UserGroupDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_New_UserGroupDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_New_UserGroupDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_New_UserGroupInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_New_UserGroupInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_New_UserGroupInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_New_UserGroupInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_New_UserGroupUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_M_New_UserGroupUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_New_UserGroupUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_New_UserGroupUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_QualifyingAndNon_Details_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_QualifyingAndNon_Details_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_QualifyingAndNon_Details_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_QualifyingAndNon_Details_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_QualifyingAndNon_DetailsReport() As String
            Get
                Return ResourceManager.GetString("Finproc_M_QualifyingAndNon_DetailsReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_QualifyingAndNon_Main_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_QualifyingAndNon_Main_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_QualifyingAndNon_Main_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_M_QualifyingAndNon_Main_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_RateOfCapitalAllowanceInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_M_RateOfCapitalAllowanceInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_UserGroupDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_M_UserGroupDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_M_UserUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_M_UserUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Process_ErrorReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Process_ErrorReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_BusinessLoss_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_BusinessLoss_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_BusinessLoss_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_BusinessLoss_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_BusinessLossDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_BusinessLossDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_BusinessLossDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_BusinessLossDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_BusinessLosses_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_BusinessLosses_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_BusinessLosses_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_BusinessLosses_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_BusinessLossInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_BusinessLossInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_BusinessLossInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_BusinessLossInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_BusinessLossUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_BusinessLossUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_BusinessLossUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_BusinessLossUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CAEntry_BFRetrieve() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CAEntry_BFRetrieve", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CAEntry_BFRetrieve_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CAEntry_BFRetrieve_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CAEntry_DetailDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CAEntry_DetailDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CAEntry_DetailDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CAEntry_DetailDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CAEntry_DetailInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CAEntry_DetailInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CAEntry_DetailInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CAEntry_DetailInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CAEntry_MainDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CAEntry_MainDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CAEntry_MainDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CAEntry_MainDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CAEntry_MainInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CAEntry_MainInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CAEntry_MainInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CAEntry_MainInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CAEntry_MainUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CAEntry_MainUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CAEntry_MainUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CAEntry_MainUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CAEntry_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CAEntry_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CAEntry_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CAEntry_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_COAMapping_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_COAMapping_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_COAMapping_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_COAMapping_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_COAMappingDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_COAMappingDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_COAMappingDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_COAMappingDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_COAMappingInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_COAMappingInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_COAMappingInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_COAMappingInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_COAMappingRetrieve() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_COAMappingRetrieve", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_COAMappingRetrieve_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_COAMappingRetrieve_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ComputationDepreciation_Select() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ComputationDepreciation_Select", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ComputationDepreciation_Select_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ComputationDepreciation_Select_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DeferredIncomeTD_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DeferredIncomeTD_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DeferredIncomeTD_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DeferredIncomeTD_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DeferredIncomeTDDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DeferredIncomeTDDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DeferredIncomeTDDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DeferredIncomeTDDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DeferredIncomeTDInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DeferredIncomeTDInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DeferredIncomeTDInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DeferredIncomeTDInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DeferredIncomeTDUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DeferredIncomeTDUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DeferredIncomeTDUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DeferredIncomeTDUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DefferedTaxAssetsNotRecog_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DefferedTaxAssetsNotRecog_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DefferedTaxAssetsNotRecog_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DefferedTaxAssetsNotRecog_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DefferedTaxAssetsNotRecog_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DefferedTaxAssetsNotRecog_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DefferedTaxAssetsNotRecog_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DefferedTaxAssetsNotRecog_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DefferedTaxAssetsNotRecogDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DefferedTaxAssetsNotRecogDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DefferedTaxAssetsNotRecogDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DefferedTaxAssetsNotRecogDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DefferedTaxAssetsNotRecogInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DefferedTaxAssetsNotRecogInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DefferedTaxAssetsNotRecogInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DefferedTaxAssetsNotRecogInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DefferedTaxAssetsNotRecogUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DefferedTaxAssetsNotRecogUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DefferedTaxAssetsNotRecogUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DefferedTaxAssetsNotRecogUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Disposal_DetailDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Disposal_DetailDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Disposal_DetailDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Disposal_DetailDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Disposal_DetailInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Disposal_DetailInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Disposal_DetailInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Disposal_DetailInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Disposal_MainDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Disposal_MainDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Disposal_MainDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Disposal_MainDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Disposal_MainInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Disposal_MainInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Disposal_MainInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Disposal_MainInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Disposal_MainUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Disposal_MainUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Disposal_MainUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Disposal_MainUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Disposal_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Disposal_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Disposal_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Disposal_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Disposal_Retrieve() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Disposal_Retrieve", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Disposal_Retrieve_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Disposal_Retrieve_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Disposal_ValidatedCARetrieve() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Disposal_ValidatedCARetrieve", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Disposal_ValidatedCARetrieve_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Disposal_ValidatedCARetrieve_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DoubleDeductNonTaxPD_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DoubleDeductNonTaxPD_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DoubleDeductNonTaxPD_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DoubleDeductNonTaxPD_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DoubleDeductNonTaxPDDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DoubleDeductNonTaxPDDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DoubleDeductNonTaxPDDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DoubleDeductNonTaxPDDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DoubleDeductNonTaxPDInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DoubleDeductNonTaxPDInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DoubleDeductNonTaxPDInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DoubleDeductNonTaxPDInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DoubleDeductNonTaxPDUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DoubleDeductNonTaxPDUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_DoubleDeductNonTaxPDUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_DoubleDeductNonTaxPDUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Entry_DetailDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Entry_DetailDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Entry_DetailDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Entry_DetailDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Entry_DetailInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Entry_DetailInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Entry_DetailInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Entry_DetailInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Entry_MainDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Entry_MainDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Entry_MainDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Entry_MainDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Entry_MainInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Entry_MainInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Entry_MainInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Entry_MainInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Entry_MainUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Entry_MainUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Entry_MainUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Entry_MainUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Entry_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Entry_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Entry_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Entry_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_EquityComponents_DetailsDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_EquityComponents_DetailsDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_EquityComponents_DetailsDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_EquityComponents_DetailsDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_EquityComponents_DetailsInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_EquityComponents_DetailsInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_EquityComponents_DetailsInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_EquityComponents_DetailsInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_EquityComponents_MainDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_EquityComponents_MainDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_EquityComponents_MainDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_EquityComponents_MainDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_EquityComponents_MainInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_EquityComponents_MainInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_EquityComponents_MainInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_EquityComponents_MainInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_EquityComponents_MainUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_EquityComponents_MainUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_EquityComponents_MainUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_EquityComponents_MainUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_EquityComponents_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_EquityComponents_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_EquityComponents_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_EquityComponents_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_EquityComponents_Select() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_EquityComponents_Select", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_EquityComponents_Select_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_EquityComponents_Select_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExemptedPioneerIncome_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExemptedPioneerIncome_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExemptedPioneerIncome_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExemptedPioneerIncome_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExemptedPioneerIncome_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExemptedPioneerIncome_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExemptedPioneerIncome_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExemptedPioneerIncome_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExemptedPioneerIncomeDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExemptedPioneerIncomeDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExemptedPioneerIncomeDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExemptedPioneerIncomeDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExemptedPioneerIncomeInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExemptedPioneerIncomeInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExemptedPioneerIncomeInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExemptedPioneerIncomeInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExemptedPioneerIncomeUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExemptedPioneerIncomeUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExemptedPioneerIncomeUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExemptedPioneerIncomeUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExpenditureUnrealizedGain_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExpenditureUnrealizedGain_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExpenditureUnrealizedGain_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExpenditureUnrealizedGain_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExpenditureUnrealizedGainDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExpenditureUnrealizedGainDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExpenditureUnrealizedGainDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExpenditureUnrealizedGainDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExpenditureUnrealizedGainInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExpenditureUnrealizedGainInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExpenditureUnrealizedGainInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExpenditureUnrealizedGainInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExpenditureUnrealizedGainUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExpenditureUnrealizedGainUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ExpenditureUnrealizedGainUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ExpenditureUnrealizedGainUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLEntry_DetailDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLEntry_DetailDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLEntry_DetailDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLEntry_DetailDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLEntry_DetailInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLEntry_DetailInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLEntry_DetailInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLEntry_DetailInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLEntry_MainDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLEntry_MainDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLEntry_MainDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLEntry_MainDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLEntry_MainInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLEntry_MainInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLEntry_MainInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLEntry_MainInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLEntry_MainUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLEntry_MainUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLEntry_MainUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLEntry_MainUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLEntry_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLEntry_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLEntry_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLEntry_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLPayment_Entry_DetailDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLPayment_Entry_DetailDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLPayment_Entry_DetailDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLPayment_Entry_DetailDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLPayment_Entry_DetailInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLPayment_Entry_DetailInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLPayment_Entry_DetailInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLPayment_Entry_DetailInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLPayment_Entry_MainDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLPayment_Entry_MainDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLPayment_Entry_MainDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLPayment_Entry_MainDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLPayment_Entry_MainInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLPayment_Entry_MainInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLPayment_Entry_MainInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLPayment_Entry_MainInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLPayment_Entry_MainUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLPayment_Entry_MainUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLPayment_Entry_MainUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLPayment_Entry_MainUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLPayment_Entry_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLPayment_Entry_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FLPayment_Entry_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FLPayment_Entry_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FormatExcel_BatchDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FormatExcel_BatchDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FormatExcel_BatchDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FormatExcel_BatchDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FormatExcel_BatchInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FormatExcel_BatchInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FormatExcel_BatchInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FormatExcel_BatchInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FormatExcel_BatchSelect() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FormatExcel_BatchSelect", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_FormatExcel_BatchSelect_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_FormatExcel_BatchSelect_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_GroupRelief_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_GroupRelief_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_GroupRelief_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_GroupRelief_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_GroupRelief_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_GroupRelief_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_GroupRelief_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_GroupRelief_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_GroupReliefDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_GroupReliefDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_GroupReliefDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_GroupReliefDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_GroupReliefInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_GroupReliefInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_GroupReliefInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_GroupReliefInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_GroupReliefUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_GroupReliefUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_GroupReliefUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_GroupReliefUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_HPEntry_DetailDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_HPEntry_DetailDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_HPEntry_DetailDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_HPEntry_DetailDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_HPEntry_DetailInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_HPEntry_DetailInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_HPEntry_DetailInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_HPEntry_DetailInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_HPEntry_MainDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_HPEntry_MainDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_HPEntry_MainDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_HPEntry_MainDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_HPEntry_MainInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_HPEntry_MainInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_HPEntry_MainInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_HPEntry_MainInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_HPEntry_MainUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_HPEntry_MainUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_HPEntry_MainUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_HPEntry_MainUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_HPEntry_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_HPEntry_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_HPEntry_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_HPEntry_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjAllowance_Deduct_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjAllowance_Deduct_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjAllowance_Deduct_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjAllowance_Deduct_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjAllowance_Deduct_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjAllowance_Deduct_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjAllowance_Deduct_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjAllowance_Deduct_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjAllowance_DeductDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjAllowance_DeductDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjAllowance_DeductDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjAllowance_DeductDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjAllowance_DeductInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjAllowance_DeductInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjAllowance_DeductInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjAllowance_DeductInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjAllowance_DeductUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjAllowance_DeductUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjAllowance_DeductUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjAllowance_DeductUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjustmentAllowance_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjustmentAllowance_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjustmentAllowance_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjustmentAllowance_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjustmentAllowance_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjustmentAllowance_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjustmentAllowance_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjustmentAllowance_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjustmentAllowanceDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjustmentAllowanceDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjustmentAllowanceDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjustmentAllowanceDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjustmentAllowanceInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjustmentAllowanceInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjustmentAllowanceInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjustmentAllowanceInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjustmentAllowanceUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjustmentAllowanceUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_IndustrialAdjustmentAllowanceUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_IndustrialAdjustmentAllowanceUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowance_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowance_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowance_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowance_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowance_Deduct_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowance_Deduct_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowance_Deduct_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowance_Deduct_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowance_Deduct_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowance_Deduct_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowance_Deduct_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowance_Deduct_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowance_DeductDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowance_DeductDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowance_DeductDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowance_DeductDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowance_DeductInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowance_DeductInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowance_DeductInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowance_DeductInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowance_DeductUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowance_DeductUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowance_DeductUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowance_DeductUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowance_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowance_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowance_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowance_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowanceDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowanceDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowanceDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowanceDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowanceInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowanceInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowanceInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowanceInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowanceUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowanceUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_InvestmentTaxAllowanceUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_InvestmentTaxAllowanceUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonBusinessIncome_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonBusinessIncome_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonBusinessIncome_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonBusinessIncome_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonBusinessIncomeDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonBusinessIncomeDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonBusinessIncomeDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonBusinessIncomeDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonBusinessIncomeInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonBusinessIncomeInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonBusinessIncomeInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonBusinessIncomeInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonBusinessIncomeUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonBusinessIncomeUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonBusinessIncomeUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonBusinessIncomeUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonDeductableExpensesPD_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonDeductableExpensesPD_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonDeductableExpensesPD_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonDeductableExpensesPD_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonDeductableExpensesPDDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonDeductableExpensesPDDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonDeductableExpensesPDDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonDeductableExpensesPDDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonDeductableExpensesPDInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonDeductableExpensesPDInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonDeductableExpensesPDInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonDeductableExpensesPDInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonDeductableExpensesPDUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonDeductableExpensesPDUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonDeductableExpensesPDUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonDeductableExpensesPDUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonDeductableExpensesTD_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonDeductableExpensesTD_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonDeductableExpensesTD_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonDeductableExpensesTD_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonDeductableExpensesTDDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonDeductableExpensesTDDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonDeductableExpensesTDDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonDeductableExpensesTDDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonDeductableExpensesTDInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonDeductableExpensesTDInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonDeductableExpensesTDInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonDeductableExpensesTDInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonDeductableExpensesTDUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonDeductableExpensesTDUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_NonDeductableExpensesTDUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_NonDeductableExpensesTDUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PaymentCurrentTax_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PaymentCurrentTax_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PaymentCurrentTax_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PaymentCurrentTax_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PaymentCurrentTaxDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PaymentCurrentTaxDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PaymentCurrentTaxDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PaymentCurrentTaxDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PaymentCurrentTaxInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PaymentCurrentTaxInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PaymentCurrentTaxInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PaymentCurrentTaxInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PaymentCurrentTaxUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PaymentCurrentTaxUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PaymentCurrentTaxUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PaymentCurrentTaxUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PioneerLoss_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PioneerLoss_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PioneerLoss_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PioneerLoss_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PioneerLoss_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PioneerLoss_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PioneerLoss_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PioneerLoss_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PioneerLossDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PioneerLossDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PioneerLossDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PioneerLossDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PioneerLossInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PioneerLossInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PioneerLossInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PioneerLossInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PioneerLossUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PioneerLossUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PioneerLossUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PioneerLossUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PLBeforeTax_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PLBeforeTax_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PLBeforeTax_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PLBeforeTax_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PLBeforeTaxDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PLBeforeTaxDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PLBeforeTaxDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PLBeforeTaxDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PLBeforeTaxInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PLBeforeTaxInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PLBeforeTaxInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PLBeforeTaxInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PLBeforeTaxUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PLBeforeTaxUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_PLBeforeTaxUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_PLBeforeTaxUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_RateOfCapitalAllowance_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_RateOfCapitalAllowance_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_RateOfCapitalAllowance_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_RateOfCapitalAllowance_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowance_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowance_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowance_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowance_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowance_Deduct_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowance_Deduct_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowance_Deduct_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowance_Deduct_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowance_Deduct_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowance_Deduct_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowance_Deduct_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowance_Deduct_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowance_DeductDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowance_DeductDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowance_DeductDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowance_DeductDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowance_DeductInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowance_DeductInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowance_DeductInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowance_DeductInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowance_DeductUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowance_DeductUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowance_DeductUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowance_DeductUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowance_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowance_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowance_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowance_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowanceDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowanceDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowanceDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowanceDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowanceInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowanceInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowanceInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowanceInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowanceUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowanceUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_ReinvestmentAllowanceUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_ReinvestmentAllowanceUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_TBImport_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_TBImport_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_TBImport_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_TBImport_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_TBImportDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_TBImportDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_TBImportDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_TBImportDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_TBImportInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_TBImportInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_TBImportInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_TBImportInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Transfer_DetailDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Transfer_DetailDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Transfer_DetailDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Transfer_DetailDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Transfer_DetailInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Transfer_DetailInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Transfer_DetailInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Transfer_DetailInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Transfer_MainDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Transfer_MainDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Transfer_MainDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Transfer_MainDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Transfer_MainInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Transfer_MainInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Transfer_MainInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Transfer_MainInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Transfer_MainUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Transfer_MainUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Transfer_MainUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Transfer_MainUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Transfer_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Transfer_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Transfer_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Transfer_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Transfer_Retrieve() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Transfer_Retrieve", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Transfer_Retrieve_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Transfer_Retrieve_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Transfer_ValidatedRetrieve() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Transfer_ValidatedRetrieve", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_Transfer_ValidatedRetrieve_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_Transfer_ValidatedRetrieve_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_TransferCA_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_TransferCA_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_TransferCA_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_TransferCA_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_TransferCADelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_TransferCADelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_TransferCADelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_TransferCADelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_TransferCAInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_TransferCAInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_TransferCAInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_TransferCAInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_TransferCAUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_TransferCAUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_TransferCAUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_TransferCAUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UnderOverProvCurrentTax_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UnderOverProvCurrentTax_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UnderOverProvCurrentTax_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UnderOverProvCurrentTax_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UnderOverProvCurrentTaxDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UnderOverProvCurrentTaxDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UnderOverProvCurrentTaxDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UnderOverProvCurrentTaxDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UnderOverProvCurrentTaxInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UnderOverProvCurrentTaxInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UnderOverProvCurrentTaxInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UnderOverProvCurrentTaxInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UnderOverProvCurrentTaxUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UnderOverProvCurrentTaxUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UnderOverProvCurrentTaxUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UnderOverProvCurrentTaxUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UnderOverProvDeferTax_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UnderOverProvDeferTax_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UnderOverProvDeferTax_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UnderOverProvDeferTax_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UnderOverProvDeferTaxDelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UnderOverProvDeferTaxDelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UnderOverProvDeferTaxDelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UnderOverProvDeferTaxDelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UnderOverProvDeferTaxInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UnderOverProvDeferTaxInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UnderOverProvDeferTaxInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UnderOverProvDeferTaxInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UnderOverProvDeferTaxUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UnderOverProvDeferTaxUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UnderOverProvDeferTaxUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UnderOverProvDeferTaxUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UtilisationCA_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UtilisationCA_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UtilisationCA_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UtilisationCA_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UtilisationCA_RestoreInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UtilisationCA_RestoreInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UtilisationCA_RestoreInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UtilisationCA_RestoreInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UtilisationCADelete() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UtilisationCADelete", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UtilisationCADelete_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UtilisationCADelete_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UtilisationCAInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UtilisationCAInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UtilisationCAInsert_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UtilisationCAInsert_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UtilisationCAUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UtilisationCAUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_AR_UtilisationCAUpdate_Create() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_AR_UtilisationCAUpdate_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_BalanceAllowanceChargesReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_BalanceAllowanceChargesReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_BusinessLosses_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_BusinessLosses_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_CapitalAllowance_MainReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_CapitalAllowance_MainReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_CapitalAllowanceSummaryReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_CapitalAllowanceSummaryReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_DeferredIncomeTDReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_DeferredIncomeTDReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_DeferredTaxLiabilities_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_DeferredTaxLiabilities_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_DefferedTaxAssets_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_DefferedTaxAssets_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_DoubleDeductNonTaxPDReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_DoubleDeductNonTaxPDReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_EquityComponents_DetailsInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_EquityComponents_DetailsInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_EquityComponents_DetailsUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_EquityComponents_DetailsUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_EquityComponents_MainInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_EquityComponents_MainInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_EquityComponents_MainReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_EquityComponents_MainReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_EquityComponents_MainUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_EquityComponents_MainUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_EquityComponents_Select() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_EquityComponents_Select", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_ExpendituresUnrealizedGainReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_ExpendituresUnrealizedGainReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_FinanceLeaseRepaymentReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_FinanceLeaseRepaymentReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_GeneralValueInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_GeneralValueInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_GeneralValueReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_GeneralValueReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_GeneralValueReportPL() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_GeneralValueReportPL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_GeneralValueUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_GeneralValueUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_GroupRelief_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_GroupRelief_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_GroupReliefInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_GroupReliefInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_GroupReliefReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_GroupReliefReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_GroupReliefUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_GroupReliefUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_IndustrialAdjustmentAllowance_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_IndustrialAdjustmentAllowance_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_IndustrialAdjustmentAllowanceInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_IndustrialAdjustmentAllowanceInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_IndustrialAdjustmentAllowanceReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_IndustrialAdjustmentAllowanceReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_IndustrialAdjustmentAllowanceUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_IndustrialAdjustmentAllowanceUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_InvestmentTaxAllowance_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_InvestmentTaxAllowance_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_InvestmentTaxAllowanceInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_InvestmentTaxAllowanceInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_InvestmentTaxAllowanceReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_InvestmentTaxAllowanceReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_InvestmentTaxAllowanceUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_InvestmentTaxAllowanceUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_NonBusinessIncomeReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_NonBusinessIncomeReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_NonDeductableExpensesPDInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_NonDeductableExpensesPDInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_NonDeductableExpensesPDReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_NonDeductableExpensesPDReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_NonDeductableExpensesPDUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_NonDeductableExpensesPDUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_NonDeductableExpensesTDReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_NonDeductableExpensesTDReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_ReinvestmentAllowance_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_ReinvestmentAllowance_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_ReinvestmentAllowanceInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_ReinvestmentAllowanceInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_ReinvestmentAllowanceReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_ReinvestmentAllowanceReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_ReinvestmentAllowanceUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_ReinvestmentAllowanceUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_Sec108TaxCredit_Computation() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_Sec108TaxCredit_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_Sec108TaxCreditReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_Sec108TaxCreditReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_TaxWrittenDownReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_TaxWrittenDownReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_Trx_NonDeductableExpensesTDReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_Trx_NonDeductableExpensesTDReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_UnderOverProvisionInsert() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_UnderOverProvisionInsert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_UnderOverProvisionReport() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_UnderOverProvisionReport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Finproc_Trx_UnderOverProvisionUpdate() As String
            Get
                Return ResourceManager.GetString("Finproc_Trx_UnderOverProvisionUpdate", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE M_AR_AccCode ( ....
        '''</summary>
        Friend ReadOnly Property M_AR_AccCode() As String
            Get
                Return ResourceManager.GetString("M_AR_AccCode", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE M_AR_AssetItem ( ....
        '''</summary>
        Friend ReadOnly Property M_AR_AssetItem() As String
            Get
                Return ResourceManager.GetString("M_AR_AssetItem", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE M_AR_AssetsType ( ....
        '''</summary>
        Friend ReadOnly Property M_AR_AssetsType() As String
            Get
                Return ResourceManager.GetString("M_AR_AssetsType", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE M_AR_BizSource ( ....
        '''</summary>
        Friend ReadOnly Property M_AR_BizSource() As String
            Get
                Return ResourceManager.GetString("M_AR_BizSource", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE M_AR_CAItem ( ....
        '''</summary>
        Friend ReadOnly Property M_AR_CAItem() As String
            Get
                Return ResourceManager.GetString("M_AR_CAItem", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE M_AR_Department ( ....
        '''</summary>
        Friend ReadOnly Property M_AR_Department() As String
            Get
                Return ResourceManager.GetString("M_AR_Department", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE M_AR_Location ( ....
        '''</summary>
        Friend ReadOnly Property M_AR_Location() As String
            Get
                Return ResourceManager.GetString("M_AR_Location", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE M_AR_MainCategory ( ....
        '''</summary>
        Friend ReadOnly Property M_AR_MainCategory() As String
            Get
                Return ResourceManager.GetString("M_AR_MainCategory", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE M_AR_Profile ( ....
        '''</summary>
        Friend ReadOnly Property M_AR_Profile() As String
            Get
                Return ResourceManager.GetString("M_AR_Profile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE M_AR_RateOfCapitalAllowance ( ....
        '''</summary>
        Friend ReadOnly Property M_AR_RateOfCapitalAllowance() As String
            Get
                Return ResourceManager.GetString("M_AR_RateOfCapitalAllowance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE M_AR_SubCategory ( ....
        '''</summary>
        Friend ReadOnly Property M_AR_SubCategory() As String
            Get
                Return ResourceManager.GetString("M_AR_SubCategory", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE M_SystemAccCode ( ....
        '''</summary>
        Friend ReadOnly Property M_SystemAccCode() As String
            Get
                Return ResourceManager.GetString("M_SystemAccCode", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_ARCAEntryExportRetrieve() As String
            Get
                Return ResourceManager.GetString("Movement_AR_ARCAEntryExportRetrieve", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_ARCAEntryExportRetrieve_Create() As String
            Get
                Return ResourceManager.GetString("Movement_AR_ARCAEntryExportRetrieve_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_ARCAItemExportRetrieve() As String
            Get
                Return ResourceManager.GetString("Movement_AR_ARCAItemExportRetrieve", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_ARCAItemExportRetrieve_Create() As String
            Get
                Return ResourceManager.GetString("Movement_AR_ARCAItemExportRetrieve_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_CapitalAllowance_Summary() As String
            Get
                Return ResourceManager.GetString("Movement_AR_CapitalAllowance_Summary", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_CapitalAllowance_Summary_Create() As String
            Get
                Return ResourceManager.GetString("Movement_AR_CapitalAllowance_Summary_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_CapitalAllowanceBF_Summary() As String
            Get
                Return ResourceManager.GetString("Movement_AR_CapitalAllowanceBF_Summary", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_CapitalAllowanceBF_Summary_Create() As String
            Get
                Return ResourceManager.GetString("Movement_AR_CapitalAllowanceBF_Summary_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_ComputeDepreciation() As String
            Get
                Return ResourceManager.GetString("Movement_AR_ComputeDepreciation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_ComputeDepreciation_Create() As String
            Get
                Return ResourceManager.GetString("Movement_AR_ComputeDepreciation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_DeferredIncome() As String
            Get
                Return ResourceManager.GetString("Movement_AR_DeferredIncome", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_DeferredIncome_Create() As String
            Get
                Return ResourceManager.GetString("Movement_AR_DeferredIncome_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_ExpenditureUnrealizedGain() As String
            Get
                Return ResourceManager.GetString("Movement_AR_ExpenditureUnrealizedGain", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_ExpenditureUnrealizedGain_Create() As String
            Get
                Return ResourceManager.GetString("Movement_AR_ExpenditureUnrealizedGain_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_NonBussinessIncome() As String
            Get
                Return ResourceManager.GetString("Movement_AR_NonBussinessIncome", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_NonBussinessIncome_Create() As String
            Get
                Return ResourceManager.GetString("Movement_AR_NonBussinessIncome_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_NonDeductibleExpensesTD() As String
            Get
                Return ResourceManager.GetString("Movement_AR_NonDeductibleExpensesTD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_NonDeductibleExpensesTD_Create() As String
            Get
                Return ResourceManager.GetString("Movement_AR_NonDeductibleExpensesTD_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_Rpt_QualifyingSummaryFinanceLease() As String
            Get
                Return ResourceManager.GetString("Movement_AR_Rpt_QualifyingSummaryFinanceLease", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_Rpt_QualifyingSummaryFinanceLease_Create() As String
            Get
                Return ResourceManager.GetString("Movement_AR_Rpt_QualifyingSummaryFinanceLease_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_TBImport() As String
            Get
                Return ResourceManager.GetString("Movement_AR_TBImport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_TBImport_Create() As String
            Get
                Return ResourceManager.GetString("Movement_AR_TBImport_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_Trx_BusinessLosses_Computation() As String
            Get
                Return ResourceManager.GetString("Movement_AR_Trx_BusinessLosses_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_Trx_BusinessLosses_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Movement_AR_Trx_BusinessLosses_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_Trx_ComputationDepreciation_Select() As String
            Get
                Return ResourceManager.GetString("Movement_AR_Trx_ComputationDepreciation_Select", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_Trx_ComputationDepreciation_Select_Create() As String
            Get
                Return ResourceManager.GetString("Movement_AR_Trx_ComputationDepreciation_Select_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_Trx_CurrentTax_LiabilitiesAsset_Open_Computation() As String
            Get
                Return ResourceManager.GetString("Movement_AR_Trx_CurrentTax_LiabilitiesAsset_Open_Computation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_Trx_CurrentTax_LiabilitiesAsset_Open_Computation_Create() As String
            Get
                Return ResourceManager.GetString("Movement_AR_Trx_CurrentTax_LiabilitiesAsset_Open_Computation_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_Trx_EquityComponent() As String
            Get
                Return ResourceManager.GetString("Movement_AR_Trx_EquityComponent", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Movement_AR_Trx_EquityComponent_Create() As String
            Get
                Return ResourceManager.GetString("Movement_AR_Trx_EquityComponent_Create", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Sys_Audit_Trial ( ....
        '''</summary>
        Friend ReadOnly Property Sys_Audit_Trial() As String
            Get
                Return ResourceManager.GetString("Sys_Audit_Trial", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Sys_AuditTrial_GroupFile ( ....
        '''</summary>
        Friend ReadOnly Property Sys_AuditTrial_GroupFile() As String
            Get
                Return ResourceManager.GetString("Sys_AuditTrial_GroupFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Sys_SystemPatch ( ....
        '''</summary>
        Friend ReadOnly Property Sys_SystemPatch() As String
            Get
                Return ResourceManager.GetString("Sys_SystemPatch", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_BusinessLoss ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_BusinessLoss() As String
            Get
                Return ResourceManager.GetString("Trx_AR_BusinessLoss", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_CAEntry_Detail ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_CAEntry_Detail() As String
            Get
                Return ResourceManager.GetString("Trx_AR_CAEntry_Detail", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_CAEntry_Main ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_CAEntry_Main() As String
            Get
                Return ResourceManager.GetString("Trx_AR_CAEntry_Main", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_COAMapping ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_COAMapping() As String
            Get
                Return ResourceManager.GetString("Trx_AR_COAMapping", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_CurrentTax_LiabilitiesAsset_Open ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_CurrentTax_LiabilitiesAsset_Open() As String
            Get
                Return ResourceManager.GetString("Trx_AR_CurrentTax_LiabilitiesAsset_Open", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_DeferredIncomeTD ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_DeferredIncomeTD() As String
            Get
                Return ResourceManager.GetString("Trx_AR_DeferredIncomeTD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_DefferedTaxAssetsNotRecog ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_DefferedTaxAssetsNotRecog() As String
            Get
                Return ResourceManager.GetString("Trx_AR_DefferedTaxAssetsNotRecog", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_Disposal_Detail ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_Disposal_Detail() As String
            Get
                Return ResourceManager.GetString("Trx_AR_Disposal_Detail", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_Disposal_Main ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_Disposal_Main() As String
            Get
                Return ResourceManager.GetString("Trx_AR_Disposal_Main", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_DoubleDeductNonTaxPD ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_DoubleDeductNonTaxPD() As String
            Get
                Return ResourceManager.GetString("Trx_AR_DoubleDeductNonTaxPD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_Entry_Detail ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_Entry_Detail() As String
            Get
                Return ResourceManager.GetString("Trx_AR_Entry_Detail", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_Entry_Main ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_Entry_Main() As String
            Get
                Return ResourceManager.GetString("Trx_AR_Entry_Main", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_EquityComponents_Details ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_EquityComponents_Details() As String
            Get
                Return ResourceManager.GetString("Trx_AR_EquityComponents_Details", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_EquityComponents_Main ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_EquityComponents_Main() As String
            Get
                Return ResourceManager.GetString("Trx_AR_EquityComponents_Main", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_ExemptedPioneerIncome ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_ExemptedPioneerIncome() As String
            Get
                Return ResourceManager.GetString("Trx_AR_ExemptedPioneerIncome", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_ExpenditureUnrealizedGain ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_ExpenditureUnrealizedGain() As String
            Get
                Return ResourceManager.GetString("Trx_AR_ExpenditureUnrealizedGain", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_FLEntry_Detail ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_FLEntry_Detail() As String
            Get
                Return ResourceManager.GetString("Trx_AR_FLEntry_Detail", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_FLEntry_Main ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_FLEntry_Main() As String
            Get
                Return ResourceManager.GetString("Trx_AR_FLEntry_Main", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_FLPayment_Entry_Detail ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_FLPayment_Entry_Detail() As String
            Get
                Return ResourceManager.GetString("Trx_AR_FLPayment_Entry_Detail", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_FLPayment_Entry_Main ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_FLPayment_Entry_Main() As String
            Get
                Return ResourceManager.GetString("Trx_AR_FLPayment_Entry_Main", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_FormatExcel_Batch ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_FormatExcel_Batch() As String
            Get
                Return ResourceManager.GetString("Trx_AR_FormatExcel_Batch", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_GroupRelief ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_GroupRelief() As String
            Get
                Return ResourceManager.GetString("Trx_AR_GroupRelief", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_HPEntry_Detail ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_HPEntry_Detail() As String
            Get
                Return ResourceManager.GetString("Trx_AR_HPEntry_Detail", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_HPEntry_Main ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_HPEntry_Main() As String
            Get
                Return ResourceManager.GetString("Trx_AR_HPEntry_Main", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_IndustrialAdjAllowance_Deduct ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_IndustrialAdjAllowance_Deduct() As String
            Get
                Return ResourceManager.GetString("Trx_AR_IndustrialAdjAllowance_Deduct", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_IndustrialAdjustmentAllowance ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_IndustrialAdjustmentAllowance() As String
            Get
                Return ResourceManager.GetString("Trx_AR_IndustrialAdjustmentAllowance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_InvestmentTaxAllowance ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_InvestmentTaxAllowance() As String
            Get
                Return ResourceManager.GetString("Trx_AR_InvestmentTaxAllowance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_InvestmentTaxAllowance_Deduct ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_InvestmentTaxAllowance_Deduct() As String
            Get
                Return ResourceManager.GetString("Trx_AR_InvestmentTaxAllowance_Deduct", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_NonBusinessIncome ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_NonBusinessIncome() As String
            Get
                Return ResourceManager.GetString("Trx_AR_NonBusinessIncome", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_NonDeductableExpensesPD ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_NonDeductableExpensesPD() As String
            Get
                Return ResourceManager.GetString("Trx_AR_NonDeductableExpensesPD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_NonDeductableExpensesTD ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_NonDeductableExpensesTD() As String
            Get
                Return ResourceManager.GetString("Trx_AR_NonDeductableExpensesTD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_PaymentCurrentTax ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_PaymentCurrentTax() As String
            Get
                Return ResourceManager.GetString("Trx_AR_PaymentCurrentTax", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_PioneerLoss ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_PioneerLoss() As String
            Get
                Return ResourceManager.GetString("Trx_AR_PioneerLoss", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_PLBeforeTax ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_PLBeforeTax() As String
            Get
                Return ResourceManager.GetString("Trx_AR_PLBeforeTax", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_RateOfCapitalAllowance ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_RateOfCapitalAllowance() As String
            Get
                Return ResourceManager.GetString("Trx_AR_RateOfCapitalAllowance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_ReinvestmentAllowance ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_ReinvestmentAllowance() As String
            Get
                Return ResourceManager.GetString("Trx_AR_ReinvestmentAllowance", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_ReinvestmentAllowance_Deduct ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_ReinvestmentAllowance_Deduct() As String
            Get
                Return ResourceManager.GetString("Trx_AR_ReinvestmentAllowance_Deduct", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_TBImport ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_TBImport() As String
            Get
                Return ResourceManager.GetString("Trx_AR_TBImport", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_Transfer_Detail ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_Transfer_Detail() As String
            Get
                Return ResourceManager.GetString("Trx_AR_Transfer_Detail", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_Transfer_Main ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_Transfer_Main() As String
            Get
                Return ResourceManager.GetString("Trx_AR_Transfer_Main", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_TransferCA ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_TransferCA() As String
            Get
                Return ResourceManager.GetString("Trx_AR_TransferCA", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_UnderOverProvCurrentTax ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_UnderOverProvCurrentTax() As String
            Get
                Return ResourceManager.GetString("Trx_AR_UnderOverProvCurrentTax", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_UnderOverProvDeferTax ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_UnderOverProvDeferTax() As String
            Get
                Return ResourceManager.GetString("Trx_AR_UnderOverProvDeferTax", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CREATE TABLE Trx_AR_UtilisationCA ( ....
        '''</summary>
        Friend ReadOnly Property Trx_AR_UtilisationCA() As String
            Get
                Return ResourceManager.GetString("Trx_AR_UtilisationCA", resourceCulture)
            End Get
        End Property
    End Module

End Namespace
