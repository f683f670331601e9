''' <summary>
''' Runs a report form whose toolbar buttons either build the report through the shared report
''' helper or close the form, while a separate background thread runs a progress animation. Both
''' Process and View build the report only when no year-end run is in progress. On load the form is
''' initialized and field lengths are set; once shown, it closes itself if the user group fails the
''' single-report view check.
''' </summary>
Public Class Rpt_ChargeableIncome

    Private pclsReport As New clsReport
    Private pclsData As clsData
    Private mblnDirty As clsData.Modified

#Region "Form Property"

#End Region

#Region "Toolbar Events and Processing"

    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProcessStripButton.Click, _
            ViewStripButton.Click, CloseStripButton.Click
        'Declare variables
        Dim lclsThread As Threading.Thread = Nothing

        'Create a seperate thread to call the background process bar
        lclsThread = New Threading.Thread(AddressOf BackgroundProcessBar)
        Try
            'Show progress meter
            Dim lintOrigMdiCursor As Integer = 0
            mdiMain.Cursor = Cursors.WaitCursor
            lclsThread.Priority = Threading.ThreadPriority.Highest
            ' As a background thread it will not keep the process alive after the application's
            ' foreground threads end.
            lclsThread.IsBackground = True
            lclsThread.Start()
            WaitForProcessBar(lclsThread)
            'Select control and assign event code
            With sender
                ' Dispatch is by control Name, so renaming a button in the designer makes its
                ' click fall through with no action.
                Select Case .name
                    Case "ProcessStripButton"
                        'Process the report based on user input

                        If clsExtended.gf_CheckYearEndNotInProgress() Then
                            pclsReport.gf_LoadReport(Me)
                        End If


                    ' View follows exactly the same path as Process.
                    Case "ViewStripButton"
                        'Process the report based on user input
                        If clsExtended.gf_CheckYearEndNotInProgress() Then
                            pclsReport.gf_LoadReport(Me)
                        End If

                    Case "CloseStripButton"
                        'Close window
                        clsData.gf_CloseForm(Me, clsData.Modified.Clean)
                End Select
            End With
            'stop the animation
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
        Catch lobjException As Exception
            ' The cursor reset and animation stop are repeated here so that a failed report still
            ' clears the wait state before the error is handled.
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(lobjException, True)
        End Try
    End Sub

#End Region

#Region "Form and Controls Events"

    Private Sub Rpt_ChargeableIncome_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Initialize the form
        pclsReport.gf_IntializeForm(Me)
        pclsReport.gf_SetMaxlength(Me, "", Nothing)
    End Sub
#End Region

    Private Sub Rpt_ChargeableIncome_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'Check user access rights for the form
        If Not clsData.gf_ValidateAllowViewForm("SingleReport", clsData.UserGroupId, True) Then
            ' Closing from Shown rather than Load lets the access check run after the form is
            ' displayed.
            clsData.gf_CloseForm(Me, clsData.Modified.Clean)
        End If
    End Sub

End Class
