' Designer-side partial of a Windows form built on bsForm: it releases designer components before
' handing disposal to the base class, and declares per-form data-class instances and editing state
' for the rest of the form.
Imports DrateTix.FMerge_Base_Parameter.ColType
Imports FMergeExtension

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Trx_AR_Transfer
    Inherits bsForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes MyBase.Dispose run even if disposing the component container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), and skipped
            ' when none were created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Declarations"

    Dim pclsTrxARTransfer As New clsTrxARTransfer
    Dim pclsMARAssetRegister As New clsMARAssetRegister
    Dim pclsTrxAREntry As New clsTrxAREntry
    Dim pclsTrxARCAEntry As New clsTrxARCAEntry
    Dim pclsMARCAItem As New clsMARCAItem


    Dim mblnDirty As clsData.Modified

    Dim sFinCode As String = "" : Dim sFromTypeOFFinance As String = "" : Dim sToTypeOFFinance As String = ""
    Dim iCurRow, iClickTime, iDeleteDirty As Integer
    Dim dsData As DataGridView = New DataGridView : Dim lFilter As String
    Dim dtTable As DataTable

#End Region

    ''' <summary>
    ''' The field initializers above run before InitializeComponent, so the data-class instances and
    ''' grid already exist when the controls are built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
