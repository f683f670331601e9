' Declares a Windows Forms form derived from bsForm. It holds four business objects created with
' the form, plus editing, grid, filter and click-tracking state, and the WithEvents controls its
' handlers bind to. Disposal releases the component container before the base form.
Imports DrateTix
Imports DrateTix.FMerge_Library
Imports DrateTix.FMerge_Utilities
Imports System.Data.SqlClient
Imports System.Math

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Trx_AR_Disposal
    Inherits bsForm

    Private pclsTrxARDisposal As New clsTrxARDisposal
    Private pclsMARAssetRegister As New clsMARAssetRegister
    Private pclsTrxAREntry As New clsTrxAREntry
    Private pclsTrxARCAEntry As New clsTrxARCAEntry
    Private mblnDirty As clsData.Modified
    Private sFinCode As String = ""
    Private sTypeOFFinance As String = ""
    Private iCurRow As Integer
    Private iClickTime As Integer
    Private iDeleteDirty As Integer
    Private blnFormLoad As Boolean = True
    Private blnDoubleClick As Boolean = True
    Private dsData As New System.Windows.Forms.DataGridView
    Private lFilter As String
    Private dtTable As System.Data.DataTable

    ''' <summary>
    ''' Field initializers such as the four business objects run before this body, so they already
    ''' exist when InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes MyBase.Dispose run even if disposing the component container throws.
        Try
            ' The container is disposed only on an explicit Dispose call, not when disposing is
            ' False, and only if the designer created it.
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
    ''' WithEvents lets handlers attach through Handles clauses, and reassigning a field moves those
    ''' handlers to the new control.
    ''' </summary>
    Friend WithEvents txtFLCALessNetCarry As DrateTix.FMerge_NumberBox
    Friend WithEvents txtFLCreditor As DrateTix.FMerge_NumberBox
    Friend WithEvents lblFLCALessNetCarry As System.Windows.Forms.Label
    Friend WithEvents lblFLCreditor As System.Windows.Forms.Label
    Friend WithEvents lblRemarks As System.Windows.Forms.Label
    Friend WithEvents cboCAItem As DrateTix.FMerge_LookUp
    Friend WithEvents lblCAItem As System.Windows.Forms.Label
    Friend WithEvents btnNonQualiADUpdate As System.Windows.Forms.Button
    Friend WithEvents btnNonQualiCostUpdate As System.Windows.Forms.Button
    Friend WithEvents btnQualiADUpdate As System.Windows.Forms.Button
    Friend WithEvents btnQualiCostUpdate As System.Windows.Forms.Button
    Friend WithEvents btnQualiTWDVUpdate As System.Windows.Forms.Button
    Friend WithEvents btnRetrieveAll As System.Windows.Forms.Button
    Friend WithEvents chkClassDisposalItem As System.Windows.Forms.CheckBox
    Friend WithEvents btnInsertDisposalProceed As System.Windows.Forms.Button

#End Region

End Class
