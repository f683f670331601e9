' Declares a Windows form's constructor and disposal, the input controls it holds, and the
' per-instance state used for filtering and edit tracking. The constructor runs
' InitializeComponent, which creates the controls declared below, so those fields are Nothing
' until it returns. Controls declared WithEvents let handler methods in the class bind to their
' events through Handles clauses. The two Shared strings are common to every instance of the form,
' while the other fields belong to one instance.
Imports System
Imports System.ComponentModel
Imports Microsoft.Reporting.WinForms

Imports FMergeUtilities.Utilities
Imports FMergeUtilities.Common
Imports FMergeControl.FMerge_Grid
Imports LanleTor
Imports FMergeWizard

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class M_QualifyingAndNon
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True, meaning Dispose was called
        ' explicitly rather than by the finalizer; the Nothing check covers a form that never
        ' created a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases so the form's own handle and child controls are still
        ' released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents on each number box and combo lets event handlers attach by name, and rewires them
    ''' whenever a field is reassigned.
    ''' </summary>
    Friend WithEvents txtNonQualiDepAdditions As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtQualiDepAdditions As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtQualiACDisposal As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtQualiACTransfer As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtNonQualiACTransfer As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtNonQualiACDisposal As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtNonQualiDepTransfer As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtNonQualiDepDisposal As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtQualiDepTransfer As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtQualiDepDisposal As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtNonQualiACHistoricalAdj As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtQualiACHistoricalAdj As FMergeControl.FMerge_NumberBox
    Friend WithEvents tabQualifyingAndNon As FMergeControl.FMerge_TabControl
    Friend WithEvents cmbType As FMergeControl.FMerge_ComboBox
    Friend WithEvents btnQualiPercent As System.Windows.Forms.Button
    Friend WithEvents cmbSubCat As FMergeControl.FMerge_ComboBox
    Friend WithEvents cmbMainCat As FMergeControl.FMerge_ComboBox
    Friend WithEvents lblMCat As System.Windows.Forms.Label
    Friend WithEvents cboPeriod As FMergeControl.FMerge_ComboBox
    Friend WithEvents cboSCat As FMergeControl.FMerge_ComboBox
    Friend WithEvents cboMCat As FMergeControl.FMerge_ComboBox
    Friend WithEvents lblSCat As System.Windows.Forms.Label
    Friend WithEvents chkAllSubCat As System.Windows.Forms.CheckBox
    Friend WithEvents lblP As System.Windows.Forms.Label
    Friend WithEvents chkAllPeriod As System.Windows.Forms.CheckBox
    Friend WithEvents chkMainCategory As System.Windows.Forms.CheckBox

#Region "Variables"
    ''' <summary>
    ''' Because these are Shared, a value written by one form instance is read by every other
    ''' instance and outlives the form that set it.
    ''' </summary>
    Public Shared gSubCategory As String
    Public Shared gPeriod As String
    ''' <summary>
    ''' Each form instance creates its own helper objects when it is constructed.
    ''' </summary>
    Private pclsQualifyingAndNon As New clsQualifyingAndNon
    Private pclsComputationDepreciation As New clsComputationDepreciation
    Private sSubCat As String
    Private sFYear As String
    Private sFPeriod As String
    Dim mblnDirty As clsData.Modified
    Dim DeleteDirty As Integer
    Dim mblnInitialize As clsData.FormInitialize
    ''' <summary>
    ''' Although declared String, this starts as the text "1" because the integer literal is
    ''' converted on assignment.
    ''' </summary>
    Private SubClick As String = 1
    ''' <summary>
    ''' These filter flags start False, so no filter is active until one is set.
    ''' </summary>
    Private blnFilterShowAll As Boolean
    Private blnFilterMainCat As Boolean
    Private blnFilterPeriod As Boolean
    ''' <summary>
    ''' These filter IDs start as Nothing, not as empty strings. Code that reads them before a
    ''' filter is chosen must allow for Nothing. The category IDs keep the combos' own (Int32)
    ''' values: under Mono a String matches no Int32 value when put back.
    ''' </summary>
    Private sFilterMainCategoryID As Object
    Private sFilterSubCategoryID As Object
    ''' <summary>
    ''' Unlike the category IDs, the period ID is held as a String.
    ''' </summary>
    Private sFilterPeriodID As String

#End Region
#Region "procedure"

#End Region
End Class
