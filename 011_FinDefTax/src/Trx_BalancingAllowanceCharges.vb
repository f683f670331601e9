' Defines a window that lays out number boxes, labels, combo boxes, a check box, a date picker, a
' tab control and an edit button. Beside these controls it keeps per-window state: the chosen
' subcategory, year, period and description, a business object, modified and initialize markers, a
' transaction number, and refresh and double-click flags. The constructor builds the controls
' before any other code touches them, and Dispose releases the component container when the form
' is disposed.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Trx_BalancingAllowanceCharges
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls through Handles clauses, and assigning a
    ''' new control to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents lblNonQualiGainLoss As System.Windows.Forms.Label
    Friend WithEvents txtNonQualiNetCarrying As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblNonQualiNetCarry As System.Windows.Forms.Label
    Friend WithEvents lblNonAccDepreciation As System.Windows.Forms.Label
    Friend WithEvents txtNonQualiCost As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblNonQualiCost As System.Windows.Forms.Label
    Friend WithEvents txtNonQualiDisposal As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblNonQualiDisposal As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As FMergeControl.FMerge_NumberBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As FMergeControl.FMerge_NumberBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As FMergeControl.FMerge_NumberBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As FMergeControl.FMerge_NumberBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As FMergeControl.FMerge_NumberBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As FMergeControl.FMerge_NumberBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As FMergeControl.FMerge_NumberBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As FMergeControl.FMerge_ComboBox
    Friend WithEvents CheckBox1 As FMergeControl.FMerge_CheckBox
    Friend WithEvents ComboBox2 As FMergeControl.FMerge_ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As FMergeControl.FMerge_ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As FMergeControl.FMerge_DatePicker
    Friend WithEvents TextBox9 As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtQualiAccDepreciation As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtNonQualiAccDepreciation As FMergeControl.FMerge_NumberBox
    Friend WithEvents tabBalanceAllowanceCharges As FMergeControl.FMerge_TabControl
    Friend WithEvents txtFinLeaseCA As FMergeControl.FMerge_NumberBox
    Friend WithEvents lblFinLeaseCA As System.Windows.Forms.Label
    Friend WithEvents txtItemDesc As FMergeControl.Fmerge_TextBox
    Friend WithEvents lblMCat As System.Windows.Forms.Label
    Friend WithEvents cboMCat As FMergeControl.FMerge_ComboBox
    Friend WithEvents btnHeaderEdit As System.Windows.Forms.Button
    Friend WithEvents cmbItemDesc As FMergeControl.FMerge_ComboBox

    ''' <summary>
    ''' Shared, so both values belong to the class rather than to one window: a value written from
    ''' any code or any instance is what every other instance reads next.
    ''' </summary>
    Public Shared gSubCategory, gPeriod As String
    Dim sSubCat, sFYear, sFPeriod, sFDescription As String
    ''' <summary>
    ''' Created as a field initializer, so each window gets its own instance before the constructor
    ''' body runs.
    ''' </summary>
    Dim pclsBalancingAllowanceCharges As New clsBalancingAllowanceCharges
    Dim mblnDirty As clsData.Modified
    Dim DeleteDirty As Integer
    Dim mblnInitialize As clsData.FormInitialize
    Dim TransID As Integer
    ''' <summary>
    ''' Both flags start False, so a fresh window reports neither a refresh nor a double-click in
    ''' progress.
    ''' </summary>
    Private blnIsRefresh As Boolean = False
    Private blnIsDOubleClick As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True. A finalizer call passes False and
        ' skips them, and the Nothing check covers a form that never created the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed in every case, after the components, so its handle and
        ' controls are released even when there was no container.
        MyBase.Dispose(disposing)
    End Sub
End Class
