''' <summary>
''' A report form that, on first display, closes itself unless the current user group may view it.
''' Each toolbar click starts BackgroundProcessBar on a background thread and passes that thread to
''' WaitForProcessBar before acting on the button. Process and View both load the report through the
''' shared clsReport instance, but only when no year-end run is in progress. Close closes the form
''' as clean. The normal path and the error path both reset the main window cursor and stop the
''' loading circle.
''' </summary>
Public Class Rpt_ReinvestmentAllowanceDeductibleSummary

    Private pclsReport As New clsReport
    Private pclsData As clsData
    Private mblnDirty As clsData.Modified

    Private Sub Rpt_ReinvestmentAllowanceDeductibleSummary_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'intializes the form
        pclsReport.gf_IntializeForm(Me)
        'initialize the form control maximum length
        pclsReport.gf_SetMaxlength(Me, "", Nothing)

    End Sub

    Private Sub Rpt_ReinvestmentAllowanceDeductibleSummary_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim blnAllowView As Boolean
        'Check whether user is allowed to view the Form 
        'if allowed,form is loaded
        'Else
        'form is unloaded
        blnAllowView = clsData.gf_ValidateAllowViewForm("SingleReport", clsData.UserGroupId, True)
        ' Shown fires after Load, so the form is already initialized when a denied user's form is
        ' closed here.
        If Not blnAllowView Then
            clsData.gf_CloseForm(Me, clsData.Modified.Clean)
        End If
    End Sub

    Private Sub ToolBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcessStripButton.Click, ViewStripButton.Click, CloseStripButton.Click
        Dim ioStartProcess As System.Threading.Thread = Nothing
        'Spawn processing thread.
        ioStartProcess = New System.Threading.Thread(AddressOf BackgroundProcessBar)

        Try
            Dim lngTestCnt As Integer = 0
            My.Forms.mdiMain.Cursor = Cursors.WaitCursor
            ioStartProcess.Priority = System.Threading.ThreadPriority.Highest
            ' As a background thread, it cannot keep the application alive after the forms close.
            ioStartProcess.IsBackground = True
            ioStartProcess.Start()
            WaitForProcessBar(ioStartProcess)

            ' The name is looked up late-bound on sender. A sender with any other name skips every
            ' case and only gets the cursor reset.
            Select Case sender.name
                Case "ProcessStripButton"
                    'Type: Check Year End processing
                    If clsExtended.gf_CheckYearEndNotInProgress() Then
                        pclsReport.gf_LoadReport(Me)
                    End If

                Case "ViewStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress() Then
                        pclsReport.gf_LoadReport(Me)
                    End If

                Case "CloseStripButton"
                    clsData.gf_CloseForm(Me, clsData.Modified.Clean)

            End Select

            My.Forms.mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False

        Catch ex As Exception
            ' This repeats the cleanup of the normal path so the wait cursor and loading circle do
            ' not remain after an exception.
            My.Forms.mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

End Class
