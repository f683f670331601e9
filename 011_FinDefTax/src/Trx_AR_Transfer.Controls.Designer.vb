Partial Class Trx_AR_Transfer
    Inherits FinDefTax.bsForm

#Region "Windows Form Designer generated code "

    Friend WithEvents txtYear As DrateTix.FMerge_TextBox
    Friend WithEvents chkFromFilterOption As System.Windows.Forms.CheckBox
    Friend WithEvents cboFromAssetItem As DrateTix.FMerge_LookUp
    Friend WithEvents cboFromSubCat As DrateTix.FMerge_LookUp
    Friend WithEvents cboFromMainCat As DrateTix.FMerge_LookUp
    Friend WithEvents cboFromAssetType As DrateTix.FMerge_LookUp
    Friend WithEvents cboPeriod As DrateTix.FMerge_LookUp
    Friend WithEvents lblFromSubCat As System.Windows.Forms.Label
    Friend WithEvents lblFromAssetType As System.Windows.Forms.Label
    Friend WithEvents lblFromItem As System.Windows.Forms.Label
    Friend WithEvents lblFromMainCat As System.Windows.Forms.Label
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label
    Friend WithEvents lblRuleLine As System.Windows.Forms.Label
    Friend WithEvents lblRule As System.Windows.Forms.Label
    Friend WithEvents chkToFilterOption As System.Windows.Forms.CheckBox
    Friend WithEvents cboToAssetItem As DrateTix.FMerge_LookUp
    Friend WithEvents cboToSubCat As DrateTix.FMerge_LookUp
    Friend WithEvents cboToMainCat As DrateTix.FMerge_LookUp
    Friend WithEvents cboToAssetType As DrateTix.FMerge_LookUp
    Friend WithEvents lblToSubCat As System.Windows.Forms.Label
    Friend WithEvents lblToAssetType As System.Windows.Forms.Label
    Friend WithEvents lblToItem As System.Windows.Forms.Label
    Friend WithEvents lblToMainCat As System.Windows.Forms.Label
    Friend WithEvents lblNonQualifying As System.Windows.Forms.Label
    Friend WithEvents lblQualifying As System.Windows.Forms.Label
    Friend WithEvents txtResidual As DrateTix.FMerge_NumberBox
    Friend WithEvents txtExpenditure As DrateTix.FMerge_NumberBox
    Friend WithEvents txtADNonQualifying As DrateTix.FMerge_NumberBox
    Friend WithEvents txtADQualifying As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCVNonQualifying As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCVQualifying As DrateTix.FMerge_NumberBox
    Friend WithEvents lblResidual As System.Windows.Forms.Label
    Friend WithEvents lblExpenditure As System.Windows.Forms.Label
    Friend WithEvents lblAD As System.Windows.Forms.Label
    Friend WithEvents lblCV As System.Windows.Forms.Label
    Public WithEvents txtRemarks As DrateTix.FMerge_TextBox
    Friend WithEvents lblRemarks As System.Windows.Forms.Label
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents txtToTypeFinance As DrateTix.FMerge_TextBox
    Friend WithEvents lblToTypeFinance As System.Windows.Forms.Label
    Friend WithEvents txtFromTypeFinance As DrateTix.FMerge_TextBox
    Friend WithEvents lblFromTypeFinance As System.Windows.Forms.Label
    Friend WithEvents cboToCAItem As DrateTix.FMerge_LookUp
    Friend WithEvents lblToCAItem As System.Windows.Forms.Label
    Friend WithEvents cboFromCAItem As DrateTix.FMerge_LookUp
    Friend WithEvents lblFromCAItem As System.Windows.Forms.Label
#End Region

End Class
