''' <summary>
''' A report form whose toolbar handler starts a busy indicator on a background thread, then acts on
''' the clicked button's name: Process and View both load the report through the form's report
''' object, but only when the year-end check passes, and Close closes the form. Load initialises the
''' form and sets field lengths. Once shown, the form closes itself if the view-permission check for
''' UserGroupId fails. The cursor and loading circle are reset whether the handler finishes or
''' fails.
''' </summary>
Public Class Rpt_Schedule0

#Region "Declaration"
    ''' <summary>
    ''' One instance is used by both Load and the toolbar handler, so they work on the same report
    ''' object.
    ''' </summary>
    Private pclsReport As New clsReport
#End Region

    Private Sub ToolBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ProcessStripButton.Click, ViewStripButton.Click, CloseStripButton.Click
        Dim bgdAnimate As New Threading.Thread(AddressOf BackgroundProcessBar)
        Try
            Dim intPos As Integer = 0
            mdiMain.Cursor = Cursors.WaitCursor
            bgdAnimate.Priority = Threading.ThreadPriority.Highest
            bgdAnimate.IsBackground = True
            bgdAnimate.Start()
            WaitForProcessBar(bgdAnimate)

            ' The choice is made by the sender's Name at run time, so renaming a button silently
            ' drops its action.
            Select Case sender.name
                Case "ProcessStripButton" 'process
                    'Check not in Year End Process
                    If gf_CheckYearEndNotInProgress() = True Then
                        Call pclsReport.gf_LoadReport(Me, True)
                    End If
                Case "ViewStripButton" 'preview/print
                    'Check not in Year End Process
                    If gf_CheckYearEndNotInProgress() = True Then
                        ' This is the same call and argument as the Process branch, so preview and
                        ' process behave alike.
                        Call pclsReport.gf_LoadReport(Me, True)
                    End If
                Case "CloseStripButton" 'close
                    Call gf_CloseForm(Me, clsData.Modified.Clean)
            End Select

            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()

            AnimatedSplashFrom.LoadingCircle1.Active = False
        Catch ex As Exception
            ' These lines repeat the normal exit's reset so the wait cursor and loading circle
            ' stop even when a step throws.
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub Rpt_Schedule0_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call pclsReport.gf_IntializeForm(Me)
        Call pclsReport.gf_SetMaxlength(Me, "", Nothing)
    End Sub

    Private Sub Rpt_Schedule0_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim pblnValidate As Boolean

        ' The check runs on Shown, after Load has already initialised the form.
        pblnValidate = gf_ValidateAllowViewForm("SingleReport", UserGroupId, True)
        If pblnValidate = False Then
            Call gf_CloseForm(Me, clsData.Modified.Clean)
        End If
    End Sub
End Class
