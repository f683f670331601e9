' Declares the designer-managed half of a form derived from bsForm. It holds the labels, filter
' check box, DrateTix lookups and number boxes the form shows, plus the business-class instances,
' position counters and flags the class shares. The constructor only calls InitializeComponent.
' Dispose releases the component container before handing off to the base form.
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Trx_AR_EquityComponent
    Inherits bsForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses attach to each control, and Friend scope keeps
    ''' the controls reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents lblRuleLine As System.Windows.Forms.Label
    Friend WithEvents lblRule As System.Windows.Forms.Label
    Friend WithEvents txtYear As DrateTix.FMerge_TextBox
    Friend WithEvents chkFilterOption As System.Windows.Forms.CheckBox
    Friend WithEvents cboAssetItem As DrateTix.FMerge_LookUp
    Friend WithEvents cboSubCat As DrateTix.FMerge_LookUp
    Friend WithEvents cboMainCat As DrateTix.FMerge_LookUp
    Friend WithEvents cboAssetType As DrateTix.FMerge_LookUp
    Friend WithEvents cboPeriod As DrateTix.FMerge_LookUp
    Friend WithEvents lblSubCat As System.Windows.Forms.Label
    Friend WithEvents lblAssetType As System.Windows.Forms.Label
    Friend WithEvents lblItem As System.Windows.Forms.Label
    Friend WithEvents lblMainCat As System.Windows.Forms.Label
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents lblFinancialYear As System.Windows.Forms.Label
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents lblHistoricalAdj As System.Windows.Forms.Label
    Friend WithEvents txtHACarryingAmount As DrateTix.FMerge_NumberBox
    Friend WithEvents txtCurrentTaxRate As DrateTix.FMerge_NumberBox
    Friend WithEvents txtPrevTaxRate As DrateTix.FMerge_NumberBox
    Friend WithEvents lblPrevTaxRate As System.Windows.Forms.Label
    Friend WithEvents lblCurrentTaxRate As System.Windows.Forms.Label
    Friend WithEvents lblCurrentTaxRateSign As System.Windows.Forms.Label
    Friend WithEvents lblPrevTaxRateSign As System.Windows.Forms.Label
    Friend WithEvents lblCarryAmount As System.Windows.Forms.Label
    Friend WithEvents lblTaxRate As System.Windows.Forms.Label
    Friend WithEvents lblTaxRateDiff As System.Windows.Forms.Label
    Friend WithEvents lblDeffTaxLiabilities As System.Windows.Forms.Label
    Friend WithEvents txtHALiabilities As DrateTix.FMerge_NumberBox
    Friend WithEvents txtHATaxRate As DrateTix.FMerge_NumberBox
    Friend WithEvents lblCFTaxRateSign As System.Windows.Forms.Label
    Friend WithEvents txtCFTaxRate As DrateTix.FMerge_NumberBox
    Friend WithEvents lblBalanceCF As System.Windows.Forms.Label
    Friend WithEvents txtCFCarryAmount As DrateTix.FMerge_NumberBox
    Friend WithEvents txtBFLiabilities As DrateTix.FMerge_NumberBox
    Friend WithEvents lblBFTaxRateSign As System.Windows.Forms.Label
    Friend WithEvents txtBFTaxRate As DrateTix.FMerge_NumberBox
    Friend WithEvents lblBalanceBF As System.Windows.Forms.Label
    Friend WithEvents txtBFCarryingAmount As DrateTix.FMerge_NumberBox
    Friend WithEvents txtMovementLiabilities As DrateTix.FMerge_NumberBox
    Friend WithEvents lblMovement As System.Windows.Forms.Label
    Friend WithEvents txtMovementTempDiff As DrateTix.FMerge_NumberBox
    Friend WithEvents txtIncomeComTaxRateDiff As DrateTix.FMerge_NumberBox
    Friend WithEvents txtIncomeComLiabilities As DrateTix.FMerge_NumberBox
    Friend WithEvents lblIncomeComTaxRateSign As System.Windows.Forms.Label
    Friend WithEvents txtIncomeComTaxRate As DrateTix.FMerge_NumberBox
    Friend WithEvents lblIncomeComponent As System.Windows.Forms.Label
    Friend WithEvents txtCurIncomeCom As DrateTix.FMerge_NumberBox
    Friend WithEvents txtEquityComLiabilities As DrateTix.FMerge_NumberBox
    Friend WithEvents lblEquityComponent As System.Windows.Forms.Label
    Friend WithEvents txtEquityComTempDiff As DrateTix.FMerge_NumberBox
    Friend WithEvents txtChgTaxRate As DrateTix.FMerge_NumberBox
    Friend WithEvents lblLessChgTaxRate As System.Windows.Forms.Label
    Friend WithEvents lblHATaxRateSign As System.Windows.Forms.Label
    Friend WithEvents txtCFLiabilities As DrateTix.FMerge_NumberBox
    Friend WithEvents txtStatutoryTaxRate As DrateTix.FMerge_NumberBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblBF As System.Windows.Forms.Label
    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Friend WithEvents txtCurrent As DrateTix.FMerge_NumberBox
    Friend WithEvents txtBFCurrent As DrateTix.FMerge_NumberBox

#Region "Declaration "
    ''' <summary>
    ''' Each business-class instance is created once, when the form is constructed. Any state it
    ''' holds therefore persists for the lifetime of this form instance rather than per operation.
    ''' </summary>
    Dim pclsTrxAREquityComponent As New clsTrxAREquityComponent
    Private pclsMARAssetRegister As New clsMARAssetRegister
    Private pclsTrxAREntry As New clsTrxAREntry
    ''' <summary>
    ''' With no initializer, mblnDirty starts at the default value of clsData.Modified until code
    ''' assigns it.
    ''' </summary>
    Private mblnDirty As clsData.Modified
    Private sFinCode As String = ""
    ''' <summary>
    ''' The Integer counters iCurRow, iClickTime and iDeleteDirty all start at 0 for each new form
    ''' instance.
    ''' </summary>
    Dim iCurRow As Integer
    Dim iClickTime, iDeleteDirty As Integer
    ''' <summary>
    ''' blnFormLoad and blnDoubleClick both start True for every new form, so code testing them sees
    ''' True until it changes them.
    ''' </summary>
    Dim blnFormLoad As Boolean = True
    Dim blnDoubleClick As Boolean = True
    ''' <summary>
    ''' This DataGridView is created together with the form rather than on demand, so it exists
    ''' before the form is first shown.
    ''' </summary>
    Dim dsData As New DataGridView
    Private lFilter As String
    ''' <summary>
    ''' lFilter and dtTable have no initializer, so both are Nothing, not an empty string or empty
    ''' table, until assigned. Code that reads them first must allow for that.
    ''' </summary>
    Private dtTable As DataTable

#End Region

    ''' <summary>
    ''' Calls InitializeComponent and does nothing else, so any other setup has to happen after
    ''' construction.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the container throws, so
        ' the base form's own cleanup is never skipped.
        Try
            ' The container is touched only when disposing is True, meaning Dispose was called
            ' explicitly rather than from the finalizer, and only if a container was actually
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
