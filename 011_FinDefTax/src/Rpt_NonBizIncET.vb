''' <summary>
''' A report form that prepares its controls on load and closes itself on first display if the user
''' group fails the "SingleReport" view check. Toolbar clicks start a background progress-bar
''' thread, then either load the report (Process or View, only while year end is not in progress) or
''' close the form.
''' </summary>
Public Class Rpt_NonBizIncET

#Region "Classes Variables"

    Private pclsRptJStatutoryIncET As New clsRptJStatutoryIncET
    Private pclsReport As New clsReport

#End Region

#Region " Button Click "

    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProcessStripButton.Click, ViewStripButton.Click, CloseStripButton.Click

        Dim hThread As Threading.Thread = Nothing

        hThread = New Threading.Thread(AddressOf BackgroundProcessBar)

        Dim lngI As Integer

        Try
            'Set the Wait cursor
            lngI = 0
            mdiMain.Cursor = Cursors.WaitCursor

            hThread.Priority = Threading.ThreadPriority.Highest
            hThread.IsBackground = True 'To Close the thread automatic
            hThread.Start() 'Start
            ' The button handling below runs only after this call returns, with the progress
            ' thread already started.
            WaitForProcessBar(hThread)

            ' Process and View take the same path; sender is late-bound, so any other name matches
            ' no case.
            Select Case sender.name
                Case "ProcessStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress Then pclsReport.gf_LoadReport(Me)
                Case "ViewStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress Then pclsReport.gf_LoadReport(Me)
                Case "CloseStripButton"
                    Call gf_CloseForm(Me, Modified.Clean)

            End Select

            'Reset to default
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False

        Catch ex As Exception
            'Reset to default
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

#End Region

#Region " Form Functions "

    Private Sub Rpt_NonBizIncET_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Initialize Form
        pclsRptJStatutoryIncET.gf_IntializeForm(Me)

        'set Maxlength of textbox
        pclsReport.gf_SetMaxlength(Me, "", Nothing)

    End Sub

#End Region

    Private Sub Rpt_NonBizIncET_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Dim blnResult As Boolean

        blnResult = gf_ValidateAllowViewForm("SingleReport", UserGroupId, True)

        ' This check runs in Shown, after Load has already initialized the form.
        If Not blnResult Then gf_CloseForm(Me, Modified.Clean)

    End Sub
End Class
