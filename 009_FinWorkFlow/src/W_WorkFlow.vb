' Designer half of a Windows form that declares its buttons, labels, FMergeControl number boxes
' and an error provider, alongside three generic Form references, public company, year and
' transaction-year-type fields and a private user-group id; Dispose releases the designer's
' component container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class W_WorkFlow
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components may be Nothing when the designer added no non-control components, and
        ' disposing is False on finalizer calls, where managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in both cases so the form's handle and child controls are still released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnDisposalBack As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtQA_DEP As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtTotalAdd_DEP As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtQHA_DEP As FMergeControl.FMerge_NumberBox
    Friend WithEvents txtTotalHA_DEP As FMergeControl.FMerge_NumberBox
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label

#Region "Variable Declaration"

    '------ Variable Declaration of Workflow
    Private fWorkFlow As Form
    ''' <summary>
    ''' Typed only as Form, so members of a specific form class need a cast.
    ''' </summary>
    Private fWorkFlow2 As Form
    Private fWorkFlow3 As Form
    ''' <summary>
    ''' Public, so callers can set these directly, unlike the private UserGroupId.
    ''' </summary>
    Public gCompanyID As Integer
    Public gCurrentYear As Integer
    Public gTransactionYearType As String
    Private UserGroupId As Integer


#End Region


End Class
