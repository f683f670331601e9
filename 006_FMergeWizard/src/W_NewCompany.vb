' Designer-side half of the new-company form: it declares the labels, number boxes, text box and
' check boxes that the form's other partial part works with, plus one public flag, and disposes
' the designer's component container along with the form.
Imports System.ComponentModel
Imports FMergeControl.FMerge_Methods

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class W_NewCompany
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Dispose the container only on an explicit Dispose call, where disposing is True, and
        ' only if the designer created one; the container stays Nothing when no non-visual
        ' components were added.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case so the base form still releases its window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods declared with Handles bind to these controls.
    ''' </summary>
    Friend WithEvents lblPrevIAA As System.Windows.Forms.Label
    Friend WithEvents txtPrevIAA As FMergeControl.FMerge_NumberBoxThm
    Friend WithEvents lblIAA As System.Windows.Forms.Label
    Friend WithEvents txtIAA As FMergeControl.FMerge_NumberBoxThm
    Friend WithEvents txtAboveCI As FMergeControl.FMerge_NumberBoxThm
    Friend WithEvents ChkNonDedExpPD As FMergeControl.FMerge_CheckBox
    Friend WithEvents ChkDDIncomePD As FMergeControl.FMerge_CheckBox
    Friend WithEvents ChkDefIncomeTD As FMergeControl.FMerge_CheckBox
    Friend WithEvents ChkNonDedExpTD As FMergeControl.FMerge_CheckBox
    Friend WithEvents ChkDefExUnGain As FMergeControl.FMerge_CheckBox
    Friend WithEvents ChkNonBuss As FMergeControl.FMerge_CheckBox
    Friend WithEvents txtAuditFileNo As FMergeControl.FMerge_TextboxThm
    Friend WithEvents Label21 As System.Windows.Forms.Label

#Region "Local Variables"
    'Flag denoting no options selected for all sub-categories
    Public bSkipAllSubCategory As Boolean

#End Region

End Class
