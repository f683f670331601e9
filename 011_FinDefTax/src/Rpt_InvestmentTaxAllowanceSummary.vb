' Hosts a report screen that checks the user group's view rights once it is shown and closes
' itself when access is refused. Each toolbar click starts a background progress-bar thread first.
' It then either loads the report through pclsReport, but only when no year-end run is in
' progress, or closes the form. The wait cursor and loading circle are reset whether the work
' succeeds or throws.
Imports FinDefTax.clsData
Imports FMergeUtilities

Public Class Rpt_InvestmentTaxAllowanceSummary

    Private pclsReport As New clsReport
    Private pclsData As clsData
    Private mblnDirty As Modified

#Region "Form Events"
    Private Sub Rpt_InvestmentTaxAllowanceSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call pclsReport.gf_IntializeForm(Me)
        Call pclsReport.gf_SetMaxlength(Me, "", Nothing)
    End Sub

    Private Sub Rpt_InvestmentTaxAllowanceSummary_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' validate and set rights as per usergroup
        Dim blnExitForm As Boolean = gf_ValidateAllowViewForm("SingleReport", UserGroupId, True)
        If blnExitForm = False Then
            ' exit/Close form
            Call clsData.gf_CloseForm(Me, Modified.Clean)
        End If
    End Sub
#End Region

#Region "Tool Strip"
    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseStripButton.Click, ViewStripButton.Click, ProcessStripButton.Click
        Dim thProBar As System.Threading.Thread = Nothing
        thProBar = New System.Threading.Thread(AddressOf BackgroundProcessBar)

        Try
            Dim intRecordsAffected As Integer = 0
            mdiMain.Cursor = Cursors.WaitCursor
            thProBar.Priority = System.Threading.ThreadPriority.Highest
            thProBar.IsBackground = True
            thProBar.Start()
            ' The progress-bar thread is started and waited on before the report work, which then
            ' runs synchronously on the UI thread.
            WaitForProcessBar(thProBar)
            ' Buttons are dispatched by their control name through late binding, and Process and
            ' View take the same path.
            Select Case sender.name
                Case "ProcessStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                        Call pclsReport.gf_LoadReport(Me)
                    End If
                Case "ViewStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                        Call pclsReport.gf_LoadReport(Me)
                    End If
                Case "CloseStripButton"
                    Call clsData.gf_CloseForm(Me, Modified.Clean)
            End Select
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
        Catch ex As Exception
            ' The cursor and loading circle are reset before the error handler runs, so the UI is
            ' not left looking busy.
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
#End Region
End Class
