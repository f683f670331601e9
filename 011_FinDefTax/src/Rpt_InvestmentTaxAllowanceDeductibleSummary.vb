' Sets up a report form and gates it by the user group's view permission. The toolbar buttons then
' show a loading indicator on a background thread while the report loads or the form closes. Load
' prepares the form through the shared report helper, and Shown runs the permission check
' afterwards.
Option Explicit On

Imports System.Data.SqlClient
Imports FMergeUtilities.clsUtilities
Imports FMergeControl.FMerge_TextBox

Public Class Rpt_InvestmentTaxAllowanceDeductibleSummary

    Private pclsReport As New clsReport
    Private pclsData As clsData
    Private mblnDirty As clsData.Modified

    Private Sub Rpt_InvestmentTaxAllowanceDeductibleSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'All the common function declared in the clsReport Class
        Call pclsReport.gf_IntializeForm(Me)
        Call pclsReport.gf_SetMaxlength(Me, "", Nothing)
    End Sub
    ''' <summary>
    ''' The permission check runs after Load, so a denied user sees the form briefly before it is
    ''' closed.
    ''' </summary>
    Private Sub Rpt_InvestmentTaxAllowanceDeductibleSummary_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim blnAllowToView As Boolean
        blnAllowToView = clsData.gf_ValidateAllowViewForm("SingleReport", clsData.UserGroupId, True)
        If Not blnAllowToView Then
            Call clsData.gf_CloseForm(Me, clsData.Modified.Clean)
            Exit Sub
        End If
    End Sub

    Private Sub ToolBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcessStripButton.Click, ViewStripButton.Click, CloseStripButton.Click
        Dim threadProgressBar As System.Threading.Thread 'declare a thread
        threadProgressBar = New System.Threading.Thread(AddressOf BackgroundProcessBar)

        Try
            Dim iExecutionStatus As Integer = 0
            mdiMain.Cursor = Cursors.WaitCursor
            threadProgressBar.Priority = System.Threading.ThreadPriority.Highest
            ' As a background thread, the progress indicator cannot keep the application running
            ' if the form closes first.
            threadProgressBar.IsBackground = True
            Call threadProgressBar.Start()
            WaitForProcessBar(threadProgressBar)

            ' The sender is read late-bound by its Name, so a renamed button matches no case and
            ' does nothing.
            Select Case (sender.name)
                Case "ProcessStripButton"
                    ' Process and View take the same path: when the year-end check returns False,
                    ' no report loads, but the cursor is still reset below.
                    If clsExtended.gf_CheckYearEndNotInProgress() Then
                        Call pclsReport.gf_LoadReport(Me)
                    End If
                Case "ViewStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress() Then
                        Call pclsReport.gf_LoadReport(Me)
                    End If
                Case "CloseStripButton"
                    Call clsData.gf_CloseForm(Me, clsData.Modified.Clean)
            End Select
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()

            ' Both the normal path and the Catch path stop the indicator, so it is stopped whether
            ' or not the report call throws.
            AnimatedSplashFrom.LoadingCircle1.Active = False


        Catch ex As Exception
            ' Exceptions stop here; the cursor is restored and the error is shown.
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

End Class
