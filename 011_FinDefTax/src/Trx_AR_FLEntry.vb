' Defines part of a Windows form, built on bsForm, that holds private state fields and an
' interest-balance section of number boxes and captions. The constructor builds the designer
' controls, and Dispose releases their component container before the base form cleans up. The
' interest boxes form a grid whose rows are balance brought forward, historical adjustment and
' balance carried forward, and whose columns are qualifying, non-qualifying and total.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Trx_AR_FLEntry
    Inherits bsForm

#Region "Class Variables"
    Private pclsTrxARFLEntry As New clsTrxARFLEntry
    Private pclsMARAssetRegister As New clsMARAssetRegister
    Private mblnDirty As clsData.Modified
    Private sFinCode As String = ""
    Private iCurRow As Integer
    Private iClickTime As Integer
    Private iDeleteDirty As Integer
    Private blnFormLoad As Boolean = True
    Private blnDoubleClick As Boolean = True
    Private dsData As DataGridView = New DataGridView
    Private lFilter As String
    Private dtTable As DataTable
#End Region

    ''' <summary>
    ''' Until InitializeComponent runs, the WithEvents control fields stay Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if releasing components throws.
        Try
            ' components is only set when the designer adds non-visual components, so it may be
            ' Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles attach to these boxes.
    ''' </summary>
    Friend WithEvents txtInterestTotalHisAdj As DrateTix.FMerge_NumberBox
    Friend WithEvents txtInterestNonQualifyingHisAdj As DrateTix.FMerge_NumberBox
    Friend WithEvents txtInterestQualifyingHisAdj As DrateTix.FMerge_NumberBox
    Friend WithEvents txtInterestTotalBalBF As DrateTix.FMerge_NumberBox
    Friend WithEvents txtInterestNonQualifingBalBF As DrateTix.FMerge_NumberBox
    Friend WithEvents lblInterestTotal As System.Windows.Forms.Label
    Friend WithEvents lblInterestNonQualifying As System.Windows.Forms.Label
    Friend WithEvents lblInterestQualifying As System.Windows.Forms.Label
    Friend WithEvents lblInterestRepayment As System.Windows.Forms.Label
    Friend WithEvents lblInterestSettlement As System.Windows.Forms.Label
    Friend WithEvents lblInterestAddition As System.Windows.Forms.Label
    Friend WithEvents lblInterestBalBf As System.Windows.Forms.Label
    Friend WithEvents lblInterestHisAdj As System.Windows.Forms.Label
    Friend WithEvents txtInterestTotalBalCF As DrateTix.FMerge_NumberBox
    Friend WithEvents txtInterestNonQualifyingBalCF As DrateTix.FMerge_NumberBox
    Friend WithEvents txtInterestQualifyingBalCF As DrateTix.FMerge_NumberBox
    Friend WithEvents lblInterestBalCf As System.Windows.Forms.Label
End Class
