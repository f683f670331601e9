Public Class Rpt_Section108
    Private pclsReport As New clsReport
    Private pclsData As clsData
    Private mblnDirty As clsData.Modified
    
    Private Sub Rpt_Section108_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call pclsReport.gf_IntializeForm(Me)
        'MODIFIED MARCH 7 2008 #7389 REMOVED HARDCODED MAXLENGTH
        pclsReport.gf_SetMaxlength(Me, "", Nothing)
        'END MODIFICATION #7389
    End Sub
    'ADDED DECEMBER 7, 2009 FOR #9286
    Private Sub Rpt_Section108_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ' The view-rights check runs on Shown rather than Load, so a user without rights sees the
        ' form briefly before it closes with the Clean flag.
        If Not clsData.gf_ValidateAllowViewForm("SingleReport", clsData.UserGroupId, True) Then
            'This user does not have view rights for this form.
            clsData.gf_CloseForm(Me, clsData.Modified.Clean)
        End If

    End Sub
    'END OF ADD #9286
    Private Sub ToolBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcessStripButton.Click, ViewStripButton.Click, CloseStripButton.Click
        ' One handler serves all three toolbar buttons. A background thread drives the progress
        ' display while the chosen action runs on the UI thread.
        Dim mthrdWorker As New Threading.Thread(AddressOf BackgroundProcessBar)
        Dim mintProcess As Integer
        Try
            mintProcess = 0
            mdiMain.Cursor = Cursors.WaitCursor
            mthrdWorker.Priority = Threading.ThreadPriority.Highest
            mthrdWorker.IsBackground = True
            mthrdWorker.Start()
            WaitForProcessBar(mthrdWorker)
            ' The action is chosen by the sender's Name through late binding. Process and View do
            ' the same thing and only load the report when the year-end check returns True.
            Select Case sender.name
                Case "ProcessStripButton"
                    If gf_CheckYearEndNotInProgress = True Then
                        Call pclsReport.gf_LoadReport(Me)
                    End If
                Case "ViewStripButton"
                    If gf_CheckYearEndNotInProgress = True Then
                        Call pclsReport.gf_LoadReport(Me)
                    End If
                Case "CloseStripButton"
                    clsData.gf_CloseForm(Me, clsData.Modified.Clean)
            End Select
            ' Restores the cursor and stops the loading circle once the action is done.
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
        Catch ex As Exception
            ' The same cleanup repeats here, so a failed report load does not leave the wait
            ' cursor or the loading circle active.
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
End Class
