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
    End Module
End Namespace
