''' <summary>
''' Report form that checks view permission once shown and, from its toolbar, loads the report
''' through a shared clsReport or closes itself. Each toolbar click first starts
''' BackgroundProcessBar on a background thread and waits on it, then acts on the clicked button's
''' name, and afterwards restores the cursor and stops the loading circle, also when an exception
''' occurs.
''' </summary>
Public Class Rpt_EquityMovementDetailsSummary
    'Explicit declarations that cannot be generated using the template have to be done here'
    Dim pclsReport As New clsReport
    Dim pclsData As clsData
    Dim mblnDirty As clsData.Modified
    Private Sub Rpt_EquityMovementDetailsSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        pclsReport.gf_IntializeForm(Me)
        Call pclsReport.gf_SetMaxlength(Me, "", Nothing)

    End Sub
    Private Sub Rpt_EquityMovementDetailsSummary_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' A user group not allowed to view "SingleReport" gets the form closed as Clean, and Exit
        ' Sub stops further work.
        If Not clsData.gf_ValidateAllowViewForm("SingleReport", clsData.UserGroupId, True) Then
            clsData.gf_CloseForm(Me, clsData.Modified.Clean)
            Exit Sub
        End If
        
    End Sub
    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProcessStripButton.Click, CloseStripButton.Click, ViewStripButton.Click
        Dim BgThread As System.Threading.Thread = Nothing
        BgThread = New Threading.Thread(AddressOf BackgroundProcessBar)
        Try
            Dim lngCount As Integer = 0
            mdiMain.Cursor = Cursors.WaitCursor
            BgThread.Priority = Threading.ThreadPriority.Highest
            ' As a background thread it does not keep the application running on its own.
            BgThread.IsBackground = True
            BgThread.Start()
            WaitForProcessBar(BgThread)
            '================================================================='
            ' Invoke services based on what button was clicked.'
            '-----------------------------------------------------------------'
            Select Case sender.name
                Case "ProcessStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress() Then
                        ' ... Create report
                        Call pclsReport.gf_LoadReport(Me)
                    End If
                Case "ViewStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress() Then
                        Call pclsReport.gf_LoadReport(Me)
                    End If
                   
                Case "CloseStripButton"
                    clsData.gf_CloseForm(Me, clsData.Modified.Clean)
            End Select

            mdiMain.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False

        Catch ex As Exception

            ' Cleanup is repeated here so a failure still resets the cursor and loading circle
            ' before the error is reported.
            mdiMain.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub


End Class
