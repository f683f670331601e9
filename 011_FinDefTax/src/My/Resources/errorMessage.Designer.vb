Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class errorMessage
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("FinDefTax.errorMessage", GetType(errorMessage).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property ARExpCodeNoMatchAccCat() As String
            Get
                Return ResourceManager.GetString("ARExpCodeNoMatchAccCat", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AssetItemNoMatchSubCat() As String
            Get
                Return ResourceManager.GetString("AssetItemNoMatchSubCat", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AuditName() As String
            Get
                Return ResourceManager.GetString("AuditName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AutoGenPeriod() As String
            Get
                Return ResourceManager.GetString("AutoGenPeriod", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BackupDb() As String
            Get
                Return ResourceManager.GetString("BackupDb", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BackUpDetectedErr() As String
            Get
                Return ResourceManager.GetString("BackUpDetectedErr", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BackUpFileHighErr() As String
            Get
                Return ResourceManager.GetString("BackUpFileHighErr", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BlankDesc() As String
            Get
                Return ResourceManager.GetString("BlankDesc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BlankFinancialYear() As String
            Get
                Return ResourceManager.GetString("BlankFinancialYear", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BlankGrpReliefCo() As String
            Get
                Return ResourceManager.GetString("BlankGrpReliefCo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BlankHeader() As String
            Get
                Return ResourceManager.GetString("BlankHeader", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BlankQuater() As String
            Get
                Return ResourceManager.GetString("BlankQuater", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CAItemNoMatchAssetItem() As String
            Get
                Return ResourceManager.GetString("CAItemNoMatchAssetItem", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ChangeInTaxRate() As String
            Get
                Return ResourceManager.GetString("ChangeInTaxRate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property COAMappingNotFound() As String
            Get
                Return ResourceManager.GetString("COAMappingNotFound", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CodeWithSpace() As String
            Get
                Return ResourceManager.GetString("CodeWithSpace", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CompanyDivideZero() As String
            Get
                Return ResourceManager.GetString("CompanyDivideZero", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CompanyExist() As String
            Get
                Return ResourceManager.GetString("CompanyExist", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CompanyName() As String
            Get
                Return ResourceManager.GetString("CompanyName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CompanyNo() As String
            Get
                Return ResourceManager.GetString("CompanyNo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CompanyYear() As String
            Get
                Return ResourceManager.GetString("CompanyYear", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ComputeDepreciationFailed() As String
            Get
                Return ResourceManager.GetString("ComputeDepreciationFailed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ComputeDepreciationSuccess() As String
            Get
                Return ResourceManager.GetString("ComputeDepreciationSuccess", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Confirmpassword() As String
            Get
                Return ResourceManager.GetString("Confirmpassword", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfirmProcess() As String
            Get
                Return ResourceManager.GetString("ConfirmProcess", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CurrentIncomeCom() As String
            Get
                Return ResourceManager.GetString("CurrentIncomeCom", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DataDependencies() As String
            Get
                Return ResourceManager.GetString("DataDependencies", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DefaultUserDel() As String
            Get
                Return ResourceManager.GetString("DefaultUserDel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DeleteFinanceLeaseRepayment() As String
            Get
                Return ResourceManager.GetString("DeleteFinanceLeaseRepayment", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DeleteUserGroup() As String
            Get
                Return ResourceManager.GetString("DeleteUserGroup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DepreciationRateDenominator() As String
            Get
                Return ResourceManager.GetString("DepreciationRateDenominator", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DepreciationRateNumerator() As String
            Get
                Return ResourceManager.GetString("DepreciationRateNumerator", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DepreciationRatePercentage() As String
            Get
                Return ResourceManager.GetString("DepreciationRatePercentage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DisposalCostQualiNon() As String
            Get
                Return ResourceManager.GetString("DisposalCostQualiNon", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DisposalProceed() As String
            Get
                Return ResourceManager.GetString("DisposalProceed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DispQualiCost() As String
            Get
                Return ResourceManager.GetString("DispQualiCost", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DispTotalCost() As String
            Get
                Return ResourceManager.GetString("DispTotalCost", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DuplicateDesc() As String
            Get
                Return ResourceManager.GetString("DuplicateDesc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DuplicateGroupName() As String
            Get
                Return ResourceManager.GetString("DuplicateGroupName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DuplicateName() As String
            Get
                Return ResourceManager.GetString("DuplicateName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditUserGroup() As String
            Get
                Return ResourceManager.GetString("EditUserGroup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EndDate() As String
            Get
                Return ResourceManager.GetString("EndDate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrFileName() As String
            Get
                Return ResourceManager.GetString("ErrFileName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrFirstPeriod() As String
            Get
                Return ResourceManager.GetString("ErrFirstPeriod", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrIncludeAllIncludeARCA() As String
            Get
                Return ResourceManager.GetString("ErrIncludeAllIncludeARCA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorCheckBoxSelect() As String
            Get
                Return ResourceManager.GetString("ErrorCheckBoxSelect", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorConn() As String
            Get
                Return ResourceManager.GetString("ErrorConn", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorConn2() As String
            Get
                Return ResourceManager.GetString("ErrorConn2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorDelete() As String
            Get
                Return ResourceManager.GetString("ErrorDelete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorMessageDeleteMainCat() As String
            Get
                Return ResourceManager.GetString("ErrorMessageDeleteMainCat", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorMessageDeleteSubCat() As String
            Get
                Return ResourceManager.GetString("ErrorMessageDeleteSubCat", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorOccur() As String
            Get
                Return ResourceManager.GetString("ErrorOccur", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ExcelReadErr() As String
            Get
                Return ResourceManager.GetString("ExcelReadErr", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ExitedAdjustedIncomeLosses() As String
            Get
                Return ResourceManager.GetString("ExitedAdjustedIncomeLosses", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ExportConfirmPassword() As String
            Get
                Return ResourceManager.GetString("ExportConfirmPassword", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ExportPasswordReq() As String
            Get
                Return ResourceManager.GetString("ExportPasswordReq", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ExportSuccess() As String
            Get
                Return ResourceManager.GetString("ExportSuccess", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FileExist() As String
            Get
                Return ResourceManager.GetString("FileExist", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FileIsOpened() As String
            Get
                Return ResourceManager.GetString("FileIsOpened", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FileNotExits() As String
            Get
                Return ResourceManager.GetString("FileNotExits", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FinanceLeaseDeteleFailed() As String
            Get
                Return ResourceManager.GetString("FinanceLeaseDeteleFailed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FinanceLeaveItemDesc() As String
            Get
                Return ResourceManager.GetString("FinanceLeaveItemDesc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FinCreditorOpenNotFound() As String
            Get
                Return ResourceManager.GetString("FinCreditorOpenNotFound", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FinLeaseSubCat() As String
            Get
                Return ResourceManager.GetString("FinLeaseSubCat", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FinLeaseSubCatExist() As String
            Get
                Return ResourceManager.GetString("FinLeaseSubCatExist", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FinLeaseSubCatSave() As String
            Get
                Return ResourceManager.GetString("FinLeaseSubCatSave", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FinYear() As String
            Get
                Return ResourceManager.GetString("FinYear", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GenerateSuccess() As String
            Get
                Return ResourceManager.GetString("GenerateSuccess", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GroupName() As String
            Get
                Return ResourceManager.GetString("GroupName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HisAdjImportWrongPeriod() As String
            Get
                Return ResourceManager.GetString("HisAdjImportWrongPeriod", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HisAdjImportWrongPeriodExcel() As String
            Get
                Return ResourceManager.GetString("HisAdjImportWrongPeriodExcel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ImportCapitalAllowanceDetailFailed() As String
            Get
                Return ResourceManager.GetString("ImportCapitalAllowanceDetailFailed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ImportCapitalAllowanceDetailSuccess() As String
            Get
                Return ResourceManager.GetString("ImportCapitalAllowanceDetailSuccess", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ImportFailed() As String
            Get
                Return ResourceManager.GetString("ImportFailed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ImportPasswordReq() As String
            Get
                Return ResourceManager.GetString("ImportPasswordReq", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ImportPasswordWrong() As String
            Get
                Return ResourceManager.GetString("ImportPasswordWrong", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ImportQualiAndNonFailed() As String
            Get
                Return ResourceManager.GetString("ImportQualiAndNonFailed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ImportQualiAndNonSuccess() As String
            Get
                Return ResourceManager.GetString("ImportQualiAndNonSuccess", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ImportSuccess() As String
            Get
                Return ResourceManager.GetString("ImportSuccess", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InfoCurrentIncomeStatement() As String
            Get
                Return ResourceManager.GetString("InfoCurrentIncomeStatement", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InfoTaxAtSource() As String
            Get
                Return ResourceManager.GetString("InfoTaxAtSource", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidARAccDesc() As String
            Get
                Return ResourceManager.GetString("InvalidARAccDesc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidARAmount() As String
            Get
                Return ResourceManager.GetString("InvalidARAmount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidAROption() As String
            Get
                Return ResourceManager.GetString("InvalidAROption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidARTypeFinance() As String
            Get
                Return ResourceManager.GetString("InvalidARTypeFinance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidAssetItemDesc() As String
            Get
                Return ResourceManager.GetString("InvalidAssetItemDesc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidBatchDesc() As String
            Get
                Return ResourceManager.GetString("InvalidBatchDesc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidCAItemDesc() As String
            Get
                Return ResourceManager.GetString("InvalidCAItemDesc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidChk() As String
            Get
                Return ResourceManager.GetString("InvalidChk", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidClassCA() As String
            Get
                Return ResourceManager.GetString("InvalidClassCA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidCode() As String
            Get
                Return ResourceManager.GetString("InvalidCode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidConfirmPassword() As String
            Get
                Return ResourceManager.GetString("InvalidConfirmPassword", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidDepreciationRateDenominator() As String
            Get
                Return ResourceManager.GetString("InvalidDepreciationRateDenominator", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidDesc() As String
            Get
                Return ResourceManager.GetString("InvalidDesc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidDescription() As String
            Get
                Return ResourceManager.GetString("InvalidDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidDisposal() As String
            Get
                Return ResourceManager.GetString("InvalidDisposal", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidDuplicateRecords() As String
            Get
                Return ResourceManager.GetString("InvalidDuplicateRecords", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidEndDate() As String
            Get
                Return ResourceManager.GetString("InvalidEndDate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidFile() As String
            Get
                Return ResourceManager.GetString("InvalidFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidFileName() As String
            Get
                Return ResourceManager.GetString("InvalidFileName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidFinTypeBlank() As String
            Get
                Return ResourceManager.GetString("InvalidFinTypeBlank", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidFLCrs() As String
            Get
                Return ResourceManager.GetString("InvalidFLCrs", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidHeader() As String
            Get
                Return ResourceManager.GetString("InvalidHeader", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidImportDescLen() As String
            Get
                Return ResourceManager.GetString("InvalidImportDescLen", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidImportedFinType() As String
            Get
                Return ResourceManager.GetString("InvalidImportedFinType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidImportFieldsSelection() As String
            Get
                Return ResourceManager.GetString("InvalidImportFieldsSelection", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidImportHeaderLen() As String
            Get
                Return ResourceManager.GetString("InvalidImportHeaderLen", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidImportMainCatLen() As String
            Get
                Return ResourceManager.GetString("InvalidImportMainCatLen", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidImportPassword() As String
            Get
                Return ResourceManager.GetString("InvalidImportPassword", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidImportQualiAndNonFinType() As String
            Get
                Return ResourceManager.GetString("InvalidImportQualiAndNonFinType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidImportSubCatLen() As String
            Get
                Return ResourceManager.GetString("InvalidImportSubCatLen", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidImportValue() As String
            Get
                Return ResourceManager.GetString("InvalidImportValue", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidImportValueYear() As String
            Get
                Return ResourceManager.GetString("InvalidImportValueYear", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidIncomeExpenditureItem() As String
            Get
                Return ResourceManager.GetString("InvalidIncomeExpenditureItem", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidIncomeValue() As String
            Get
                Return ResourceManager.GetString("InvalidIncomeValue", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidIncorrectFile() As String
            Get
                Return ResourceManager.GetString("InvalidIncorrectFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidLogin() As String
            Get
                Return ResourceManager.GetString("InvalidLogin", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidMainCatBlank() As String
            Get
                Return ResourceManager.GetString("InvalidMainCatBlank", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidMainCatDesc() As String
            Get
                Return ResourceManager.GetString("InvalidMainCatDesc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidName() As String
            Get
                Return ResourceManager.GetString("InvalidName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidNetwork() As String
            Get
                Return ResourceManager.GetString("InvalidNetwork", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidNumberOnly() As String
            Get
                Return ResourceManager.GetString("InvalidNumberOnly", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidOffsetDeduct() As String
            Get
                Return ResourceManager.GetString("InvalidOffsetDeduct", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidOffsetNonBizIncomeCode() As String
            Get
                Return ResourceManager.GetString("InvalidOffsetNonBizIncomeCode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidOneCheckBoxOnly() As String
            Get
                Return ResourceManager.GetString("InvalidOneCheckBoxOnly", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidPassword() As String
            Get
                Return ResourceManager.GetString("InvalidPassword", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidPeriod() As String
            Get
                Return ResourceManager.GetString("InvalidPeriod", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidPrefix() As String
            Get
                Return ResourceManager.GetString("InvalidPrefix", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InValidQDValue() As String
            Get
                Return ResourceManager.GetString("InValidQDValue", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidQnEOldFile() As String
            Get
                Return ResourceManager.GetString("InvalidQnEOldFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidRecordProceed() As String
            Get
                Return ResourceManager.GetString("InvalidRecordProceed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidRegionDescription() As String
            Get
                Return ResourceManager.GetString("InvalidRegionDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidSubCatBlank() As String
            Get
                Return ResourceManager.GetString("InvalidSubCatBlank", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidSubCatDesc() As String
            Get
                Return ResourceManager.GetString("InvalidSubCatDesc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidTaxRate() As String
            Get
                Return ResourceManager.GetString("InvalidTaxRate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidTaxRateToChargeIncome() As String
            Get
                Return ResourceManager.GetString("InvalidTaxRateToChargeIncome", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidThresholdAmount() As String
            Get
                Return ResourceManager.GetString("InvalidThresholdAmount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidTransfer() As String
            Get
                Return ResourceManager.GetString("InvalidTransfer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidTypeOfPaymentDesc() As String
            Get
                Return ResourceManager.GetString("InvalidTypeOfPaymentDesc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidUsePercentage() As String
            Get
                Return ResourceManager.GetString("InvalidUsePercentage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidUserLogin() As String
            Get
                Return ResourceManager.GetString("InvalidUserLogin", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidValue() As String
            Get
                Return ResourceManager.GetString("InvalidValue", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidVersion() As String
            Get
                Return ResourceManager.GetString("InvalidVersion", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidXMLVersion() As String
            Get
                Return ResourceManager.GetString("InvalidXMLVersion", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidYear() As String
            Get
                Return ResourceManager.GetString("InvalidYear", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvARAssetType() As String
            Get
                Return ResourceManager.GetString("InvARAssetType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvARBizSource() As String
            Get
                Return ResourceManager.GetString("InvARBizSource", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvARCAClass() As String
            Get
                Return ResourceManager.GetString("InvARCAClass", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvARDepartment() As String
            Get
                Return ResourceManager.GetString("InvARDepartment", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvARLocation() As String
            Get
                Return ResourceManager.GetString("InvARLocation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvARNonDeductExpPercentageOffSet() As String
            Get
                Return ResourceManager.GetString("InvARNonDeductExpPercentageOffSet", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvARPeriod() As String
            Get
                Return ResourceManager.GetString("InvARPeriod", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvARPioneerStatusPercentage() As String
            Get
                Return ResourceManager.GetString("InvARPioneerStatusPercentage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvDetails() As String
            Get
                Return ResourceManager.GetString("InvDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvFromToAssetItemDesc() As String
            Get
                Return ResourceManager.GetString("InvFromToAssetItemDesc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvFromToBizSourceDesc() As String
            Get
                Return ResourceManager.GetString("InvFromToBizSourceDesc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvFromToTypeFinance() As String
            Get
                Return ResourceManager.GetString("InvFromToTypeFinance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvPercentage() As String
            Get
                Return ResourceManager.GetString("InvPercentage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvPositiveAmt() As String
            Get
                Return ResourceManager.GetString("InvPositiveAmt", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvTypeGroupRelief() As String
            Get
                Return ResourceManager.GetString("InvTypeGroupRelief", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property KickOwnSelf() As String
            Get
                Return ResourceManager.GetString("KickOwnSelf", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LocationBlank() As String
            Get
                Return ResourceManager.GetString("LocationBlank", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property locationNotExists() As String
            Get
                Return ResourceManager.GetString("locationNotExists", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MainCategory() As String
            Get
                Return ResourceManager.GetString("MainCategory", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MainCategoryUsed() As String
            Get
                Return ResourceManager.GetString("MainCategoryUsed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MainCatNoMatchAssetType() As String
            Get
                Return ResourceManager.GetString("MainCatNoMatchAssetType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Max250Char() As String
            Get
                Return ResourceManager.GetString("Max250Char", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MissingTBWorksheet() As String
            Get
                Return ResourceManager.GetString("MissingTBWorksheet", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NegativeValue() As String
            Get
                Return ResourceManager.GetString("NegativeValue", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NegValueValidation() As String
            Get
                Return ResourceManager.GetString("NegValueValidation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NegValueValidation2() As String
            Get
                Return ResourceManager.GetString("NegValueValidation2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NegValueValidation3() As String
            Get
                Return ResourceManager.GetString("NegValueValidation3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NegValueValidation4() As String
            Get
                Return ResourceManager.GetString("NegValueValidation4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NextPeriodImportTB() As String
            Get
                Return ResourceManager.GetString("NextPeriodImportTB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoARProfile() As String
            Get
                Return ResourceManager.GetString("NoARProfile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoAssetItemSelect() As String
            Get
                Return ResourceManager.GetString("NoAssetItemSelect", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoConn() As String
            Get
                Return ResourceManager.GetString("NoConn", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoData() As String
            Get
                Return ResourceManager.GetString("NoData", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoDelDefaultUserGrp() As String
            Get
                Return ResourceManager.GetString("NoDelDefaultUserGrp", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoEffectivePeriod() As String
            Get
                Return ResourceManager.GetString("NoEffectivePeriod", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoForceBackup() As String
            Get
                Return ResourceManager.GetString("NoForceBackup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoForceYearEnd() As String
            Get
                Return ResourceManager.GetString("NoForceYearEnd", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoNewRecordImport() As String
            Get
                Return ResourceManager.GetString("NoNewRecordImport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoOverWriteExcel() As String
            Get
                Return ResourceManager.GetString("NoOverWriteExcel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoSelect() As String
            Get
                Return ResourceManager.GetString("NoSelect", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoSubCatSelect() As String
            Get
                Return ResourceManager.GetString("NoSubCatSelect", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoWorksheetName() As String
            Get
                Return ResourceManager.GetString("NoWorksheetName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OverWriteExcel() As String
            Get
                Return ResourceManager.GetString("OverWriteExcel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PercentErr() As String
            Get
                Return ResourceManager.GetString("PercentErr", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Period() As String
            Get
                Return ResourceManager.GetString("Period", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ProcessSuccess() As String
            Get
                Return ResourceManager.GetString("ProcessSuccess", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property QualiNNonNotFound() As String
            Get
                Return ResourceManager.GetString("QualiNNonNotFound", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RateClass() As String
            Get
                Return ResourceManager.GetString("RateClass", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RateClassDuplicate() As String
            Get
                Return ResourceManager.GetString("RateClassDuplicate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property redundantDescription() As String
            Get
                Return ResourceManager.GetString("redundantDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RedundantName() As String
            Get
                Return ResourceManager.GetString("RedundantName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RedundantUserId() As String
            Get
                Return ResourceManager.GetString("RedundantUserId", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RestrictDisposalToCost() As String
            Get
                Return ResourceManager.GetString("RestrictDisposalToCost", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RestrictDisposalToCostCA() As String
            Get
                Return ResourceManager.GetString("RestrictDisposalToCostCA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RestrictDisposalToThreshold() As String
            Get
                Return ResourceManager.GetString("RestrictDisposalToThreshold", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RestrictDisposalToThresholdDelete() As String
            Get
                Return ResourceManager.GetString("RestrictDisposalToThresholdDelete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RestrictQualiCFToThreshold() As String
            Get
                Return ResourceManager.GetString("RestrictQualiCFToThreshold", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RestrictTransferToThreshold() As String
            Get
                Return ResourceManager.GetString("RestrictTransferToThreshold", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RestrictTWDVToBalCF() As String
            Get
                Return ResourceManager.GetString("RestrictTWDVToBalCF", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rptPeriodNoRecord() As String
            Get
                Return ResourceManager.GetString("rptPeriodNoRecord", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SelectFile() As String
            Get
                Return ResourceManager.GetString("SelectFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SelFinYear() As String
            Get
                Return ResourceManager.GetString("SelFinYear", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SelPeriod() As String
            Get
                Return ResourceManager.GetString("SelPeriod", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ServerBlank() As String
            Get
                Return ResourceManager.GetString("ServerBlank", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SingleInstanceApplication() As String
            Get
                Return ResourceManager.GetString("SingleInstanceApplication", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SpecifyFileExtension() As String
            Get
                Return ResourceManager.GetString("SpecifyFileExtension", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StartDate() As String
            Get
                Return ResourceManager.GetString("StartDate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SubCategoryType() As String
            Get
                Return ResourceManager.GetString("SubCategoryType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SubCatNoMatchMainCat() As String
            Get
                Return ResourceManager.GetString("SubCatNoMatchMainCat", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SubCatUsed() As String
            Get
                Return ResourceManager.GetString("SubCatUsed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SysAdmin_AdminChange() As String
            Get
                Return ResourceManager.GetString("SysAdmin_AdminChange", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TaxRateDiffFormula() As String
            Get
                Return ResourceManager.GetString("TaxRateDiffFormula", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TBConvertFail() As String
            Get
                Return ResourceManager.GetString("TBConvertFail", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TBConvertFailNoExport() As String
            Get
                Return ResourceManager.GetString("TBConvertFailNoExport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TBConvertFailNotWIthinTres() As String
            Get
                Return ResourceManager.GetString("TBConvertFailNotWIthinTres", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TBConvertFailNotWIthinTresNoExport() As String
            Get
                Return ResourceManager.GetString("TBConvertFailNotWIthinTresNoExport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TBConvertFailRonding() As String
            Get
                Return ResourceManager.GetString("TBConvertFailRonding", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TBConvertFailRondingDiffFormat() As String
            Get
                Return ResourceManager.GetString("TBConvertFailRondingDiffFormat", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TBConvertFailRondingDiffFormatNoExport() As String
            Get
                Return ResourceManager.GetString("TBConvertFailRondingDiffFormatNoExport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TBConvertFailRondingNoExport() As String
            Get
                Return ResourceManager.GetString("TBConvertFailRondingNoExport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TBExits() As String
            Get
                Return ResourceManager.GetString("TBExits", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TransferZero() As String
            Get
                Return ResourceManager.GetString("TransferZero", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TrfToARItemNoRecord() As String
            Get
                Return ResourceManager.GetString("TrfToARItemNoRecord", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TrfToCAItemNoRecord() As String
            Get
                Return ResourceManager.GetString("TrfToCAItemNoRecord", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserAccessDependency() As String
            Get
                Return ResourceManager.GetString("UserAccessDependency", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserDeletePrivilege() As String
            Get
                Return ResourceManager.GetString("UserDeletePrivilege", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserFailed() As String
            Get
                Return ResourceManager.GetString("UserFailed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserGroup() As String
            Get
                Return ResourceManager.GetString("UserGroup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserGroupDelete() As String
            Get
                Return ResourceManager.GetString("UserGroupDelete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserID() As String
            Get
                Return ResourceManager.GetString("UserID", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserIDSpace() As String
            Get
                Return ResourceManager.GetString("UserIDSpace", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserNameExits() As String
            Get
                Return ResourceManager.GetString("UserNameExits", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserPassword() As String
            Get
                Return ResourceManager.GetString("UserPassword", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserPasswordSpace() As String
            Get
                Return ResourceManager.GetString("UserPasswordSpace", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserProcessPrivilege() As String
            Get
                Return ResourceManager.GetString("UserProcessPrivilege", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserRepassword() As String
            Get
                Return ResourceManager.GetString("UserRepassword", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserReportPrivilege() As String
            Get
                Return ResourceManager.GetString("UserReportPrivilege", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserSavePrivilege() As String
            Get
                Return ResourceManager.GetString("UserSavePrivilege", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserViewPrivilege() As String
            Get
                Return ResourceManager.GetString("UserViewPrivilege", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Warning() As String
            Get
                Return ResourceManager.GetString("Warning", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property welcome() As String
            Get
                Return ResourceManager.GetString("welcome", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property XMLUpgradeFailed() As String
            Get
                Return ResourceManager.GetString("XMLUpgradeFailed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property XMLUpgradeSuccess() As String
            Get
                Return ResourceManager.GetString("XMLUpgradeSuccess", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YearEnd() As String
            Get
                Return ResourceManager.GetString("YearEnd", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YearEndAboveTaxRate() As String
            Get
                Return ResourceManager.GetString("YearEndAboveTaxRate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YearEndAverateTaxRate() As String
            Get
                Return ResourceManager.GetString("YearEndAverateTaxRate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YearEndCantPerform() As String
            Get
                Return ResourceManager.GetString("YearEndCantPerform", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YearEndDetectedErr() As String
            Get
                Return ResourceManager.GetString("YearEndDetectedErr", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YearEndFromTaxRate() As String
            Get
                Return ResourceManager.GetString("YearEndFromTaxRate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YearEndProcessStart() As String
            Get
                Return ResourceManager.GetString("YearEndProcessStart", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YearEndSIITA() As String
            Get
                Return ResourceManager.GetString("YearEndSIITA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YearEndSIRA() As String
            Get
                Return ResourceManager.GetString("YearEndSIRA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YearEndTaxIncentive() As String
            Get
                Return ResourceManager.GetString("YearEndTaxIncentive", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YearEndTaxRate() As String
            Get
                Return ResourceManager.GetString("YearEndTaxRate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YearEndToCI() As String
            Get
                Return ResourceManager.GetString("YearEndToCI", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
