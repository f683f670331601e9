Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("FMergeWizard.Resources", GetType(Resources).Assembly)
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
        
        Friend ReadOnly Property AccCode() As String
            Get
                Return ResourceManager.GetString("AccCode", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Company() As String
            Get
                Return ResourceManager.GetString("Company", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property companyname() As String
            Get
                Return ResourceManager.GetString("companyname", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property companyRegNo() As String
            Get
                Return ResourceManager.GetString("companyRegNo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Congratulate() As String
            Get
                Return ResourceManager.GetString("Congratulate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CurAboveTaxRate() As String
            Get
                Return ResourceManager.GetString("CurAboveTaxRate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CurAverageTaxRate() As String
            Get
                Return ResourceManager.GetString("CurAverageTaxRate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CurEndDate() As String
            Get
                Return ResourceManager.GetString("CurEndDate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CurFinYear() As String
            Get
                Return ResourceManager.GetString("CurFinYear", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CurFromTaxRate() As String
            Get
                Return ResourceManager.GetString("CurFromTaxRate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CurrentPeriodBlank() As String
            Get
                Return ResourceManager.GetString("CurrentPeriodBlank", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CurSIITA() As String
            Get
                Return ResourceManager.GetString("CurSIITA", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CurSIRA() As String
            Get
                Return ResourceManager.GetString("CurSIRA", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CurStartDate() As String
            Get
                Return ResourceManager.GetString("CurStartDate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CurTaxRate() As String
            Get
                Return ResourceManager.GetString("CurTaxRate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CurToCI() As String
            Get
                Return ResourceManager.GetString("CurToCI", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_1033789() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_1033789", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_1261865() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_1261865", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_1549811() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_1549811", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_1564866() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_1564866", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_164036() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_164036", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_1856196() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_1856196", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_1957311() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_1957311", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_288735() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_288735", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_498620() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_498620", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_570682() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_570682", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_572717() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_572717", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_57749() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_57749", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_65644() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_65644", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_6893() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_6893", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_745090() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_745090", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_809801() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_809801", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_821885() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_821885", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_88545() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_88545", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fotolia_899770() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fotolia_899770", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0396054() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0396054", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0399039() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0399039", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0399475() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0399475", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0400042() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0400042", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0400512() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0400512", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0400969() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0400969", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0400970() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0400970", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0400975() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0400975", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0402104() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0402104", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0402285() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0402285", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0402476() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0402476", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0402487() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0402487", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0402515() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0402515", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0402692() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0402692", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0403394() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0403394", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0403582() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0403582", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0403714() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0403714", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0404954() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0404954", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0405000() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0405000", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0405494() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0405494", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0407205() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0407205", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0407500() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0407500", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0409031() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0409031", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0409223() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0409223", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0409254() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0409254", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j04092541() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j04092541", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0409268() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0409268", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0409338() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0409338", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property j0422497() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("j0422497", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property MainCat() As String
            Get
                Return ResourceManager.GetString("MainCat", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Period() As String
            Get
                Return ResourceManager.GetString("Period", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PH02896J() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PH02896J", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PrevAboveTaxRate() As String
            Get
                Return ResourceManager.GetString("PrevAboveTaxRate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PrevAverageTaxRate() As String
            Get
                Return ResourceManager.GetString("PrevAverageTaxRate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PrevEndDate() As String
            Get
                Return ResourceManager.GetString("PrevEndDate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PrevFinYear() As String
            Get
                Return ResourceManager.GetString("PrevFinYear", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PrevFromTaxRate() As String
            Get
                Return ResourceManager.GetString("PrevFromTaxRate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PreviousPeriodBlank() As String
            Get
                Return ResourceManager.GetString("PreviousPeriodBlank", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PrevSIITA() As String
            Get
                Return ResourceManager.GetString("PrevSIITA", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PrevSIRA() As String
            Get
                Return ResourceManager.GetString("PrevSIRA", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PrevStartDate() As String
            Get
                Return ResourceManager.GetString("PrevStartDate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PrevTaxRate() As String
            Get
                Return ResourceManager.GetString("PrevTaxRate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PrevToCI() As String
            Get
                Return ResourceManager.GetString("PrevToCI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Process() As String
            Get
                Return ResourceManager.GetString("Process", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Process1() As String
            Get
                Return ResourceManager.GetString("Process1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ServerInfo() As String
            Get
                Return ResourceManager.GetString("ServerInfo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ServerName() As String
            Get
                Return ResourceManager.GetString("ServerName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ServerUserId() As String
            Get
                Return ResourceManager.GetString("ServerUserId", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ServerUserPassword() As String
            Get
                Return ResourceManager.GetString("ServerUserPassword", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SubCat() As String
            Get
                Return ResourceManager.GetString("SubCat", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property sysParam() As String
            Get
                Return ResourceManager.GetString("sysParam", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TaxIncentive() As String
            Get
                Return ResourceManager.GetString("TaxIncentive", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ThankYou() As String
            Get
                Return ResourceManager.GetString("ThankYou", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property welcome() As String
            Get
                Return ResourceManager.GetString("welcome", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
