''' <summary>
''' Form that runs the deferred taxation summary report. A toolbar click starts BackgroundProcessBar
''' on a high-priority background thread and waits via WaitForProcessBar, then acts on the clicked
''' button's name. Process and View both load the report through pclsReport, but only when no
''' year-end is in progress. Close closes the form as Clean. On load the form is initialised, and
''' when it is shown, view permission is checked and the form closes if it is denied.
''' </summary>
Public Class Rpt_DeferredTaxationSum
    Private pclsReport As New clsReport
    Private mblnDirty As clsData.Modified

    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ProcessStripButton.Click, _
                ViewStripButton.Click, _
                CloseStripButton.Click

        Dim objThread As System.Threading.Thread = Nothing
        objThread = New System.Threading.Thread(AddressOf BackgroundProcessBar)

        Dim rintCounter As Integer
        Try

            rintCounter = 0

            mdiMain.Cursor = Cursors.WaitCursor

            objThread.Priority = Threading.ThreadPriority.Highest
            objThread.IsBackground = True
            objThread.Start()
            WaitForProcessBar(objThread)

            ' The cases match control Name strings through late binding, so renaming a button
            ' makes its click silently do nothing.
            Select Case sender.name
                Case "ProcessStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress Then _
                        pclsReport.gf_LoadReport(Me)

                Case "ViewStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress Then _
                        pclsReport.gf_LoadReport(Me)

                Case "CloseStripButton"
                    Call clsData.gf_CloseForm(Me, clsData.Modified.Clean)
            End Select

            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
        Catch ex As Exception
            ' Repeats the success-path reset so the cursor and loading circle are restored before
            ' the error is reported.
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    Private Sub Rpt_DeferredTaxationSum_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call pclsReport.gf_IntializeForm(Me)
        Call pclsReport.gf_SetMaxlength(Me, "", Nothing)
    End Sub

    Private Sub Rpt_DeferredTaxationSum_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim blnErrorDetected As Boolean
        Dim strAction As String
        Dim strGroup As String
        'validate view permission
        strAction = "SingleReport"
        strGroup = CStr(clsData.UserGroupId)
        blnErrorDetected = Not clsData.gf_ValidateAllowViewForm(strAction, strGroup, True)
        ' Writes the group id back from strGroup after validation; CInt throws if it is no longer
        ' numeric.
        clsData.UserGroupId = CInt(strGroup)
        If blnErrorDetected Then clsData.gf_CloseForm(Me, clsData.Modified.Clean)
    End Sub
End Class
