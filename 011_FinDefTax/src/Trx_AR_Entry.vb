' Declares the designer-managed part of a data-entry form derived from bsForm: number boxes for
' qualifying, non-qualifying and total amounts set out against labelled rows, three lookups, text
' boxes for year and finance type, and a button, plus private helper objects and fields for row,
' click and dirty state. The constructor builds the controls through InitializeComponent, and
' Dispose releases the component container before passing control to the base form. Because the
' class is Partial, these declarations merge with the rest of the class into one type.
Imports DrateTix
Imports VB = Microsoft.VisualBasic
Imports System.io.StreamWriter
Imports LanleTor.Security
Imports LanleTor
Imports FinDefTax.FinDefTaxFunctns

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Trx_AR_Entry
  Inherits bsForm

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' Each row of amounts has a qualifying box, a non-qualifying box and, for some rows, a total
  ''' box; WithEvents lets Handles clauses elsewhere in the class attach to their events once these
  ''' fields are assigned.
  ''' </summary>
  Friend WithEvents txtADNonQualifyingBalCF As DrateTix.FMerge_NumberBox
  Friend WithEvents txtADNonQualifyingAdjImpair As DrateTix.FMerge_NumberBox
  Friend WithEvents txtADNonQualifyingDisposal As DrateTix.FMerge_NumberBox
  Friend WithEvents txtADNonQualifyingTransfer As DrateTix.FMerge_NumberBox
  Friend WithEvents txtADQualifyingBalCF As DrateTix.FMerge_NumberBox
  Friend WithEvents txtADQualifyingCharrgePeriod As DrateTix.FMerge_NumberBox
  Friend WithEvents txtADNonQualifyingCharrgePeriod As DrateTix.FMerge_NumberBox
  Friend WithEvents txtADTotalCharrgePeriod As DrateTix.FMerge_NumberBox
  Friend WithEvents txtADQualifyingTransfer As DrateTix.FMerge_NumberBox
  Friend WithEvents txtADQualifyingDisposal As DrateTix.FMerge_NumberBox
  Friend WithEvents txtADQualifyingAdjImpair As DrateTix.FMerge_NumberBox
  Friend WithEvents txtADQualifingBalBF As DrateTix.FMerge_NumberBox
  Friend WithEvents txtADTotalHisAdj As DrateTix.FMerge_NumberBox
  Friend WithEvents txtADNonQualifyingHisAdj As DrateTix.FMerge_NumberBox
  Friend WithEvents txtADQualifyingHisAdj As DrateTix.FMerge_NumberBox
  Friend WithEvents txtADTotalBalBF As DrateTix.FMerge_NumberBox
  Friend WithEvents txtADNonQualifingBalBF As DrateTix.FMerge_NumberBox
  ''' <summary>
  ''' These labels only caption the number boxes and hold no data.
  ''' </summary>
  Friend WithEvents lblADTotal As System.Windows.Forms.Label
  Friend WithEvents lblADNonQualifying As System.Windows.Forms.Label
  Friend WithEvents lblADQualifying As System.Windows.Forms.Label
  Friend WithEvents lblADTransfer As System.Windows.Forms.Label
  Friend WithEvents lblADDisposal As System.Windows.Forms.Label
  Friend WithEvents lblADChargePeriod As System.Windows.Forms.Label
  Friend WithEvents lblADBalBf As System.Windows.Forms.Label
  Friend WithEvents lblADAdjImpair As System.Windows.Forms.Label
  Friend WithEvents lblADHisAdj As System.Windows.Forms.Label
  Friend WithEvents cboBizSource As DrateTix.FMerge_LookUp
  Friend WithEvents lblLocation As System.Windows.Forms.Label
  Friend WithEvents lblDepartment As System.Windows.Forms.Label
  Friend WithEvents lblTypeFinance As System.Windows.Forms.Label
  Friend WithEvents lblBizSource As System.Windows.Forms.Label
  Friend WithEvents cboDepartment As DrateTix.FMerge_LookUp
  Friend WithEvents cboLocation As DrateTix.FMerge_LookUp
  Friend WithEvents txtYear As DrateTix.FMerge_TextBox
  Friend WithEvents txtTypeFinance As DrateTix.FMerge_TextBox
  Friend WithEvents btnQualiPercent As System.Windows.Forms.Button

  ''' <summary>
  ''' The helper objects are created along with the form, so they exist before any handler in the
  ''' class runs and last as long as the form does.
  ''' </summary>
  Private pclsTrxAREntry As New clsTrxAREntry
  Private pclsMARAssetRegister As New clsMARAssetRegister
  Private pclsTrxARComputeDepn As New clsTrxARComputeDepn
  Private mblnDirty As clsData.Modified
  Private sFinCode As String = ""
  Private sTypeOFFinance As String = ""
  Private iCurRow As Integer
  Private iClickTime As Integer
  Private iDeleteDirty As Integer
  Private blnFormLoad As Boolean = True
  Private blnDoubleClick As Boolean = True
  Private dsData As New DataGridView
  Private lFilter As String
  Private dtTable As DataTable

  ''' <summary>
  ''' InitializeComponent must run before any control field is read, because every WithEvents field
  ''' above is Nothing until it does.
  ''' </summary>
  Public Sub New()
    'This call is required by the Windows Form Designer.
    InitializeComponent()
  End Sub

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' The Finally block makes sure the base form is disposed even if releasing the components
    ' throws.
    Try
      ' components stays Nothing when the designer created no container, and disposing is False on
      ' the finalizer path, where managed objects must not be touched.
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

End Class
