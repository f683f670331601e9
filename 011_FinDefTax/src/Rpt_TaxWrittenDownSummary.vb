''' <summary>
''' Report form that, once shown, closes itself unless the user's group may view single reports.
''' Each toolbar click starts a high-priority background progress thread and waits on it before
''' acting. Process and View then load the report only when no year-end is in progress, while Close
''' shuts the form. Both the success and error paths reset the cursor and stop the loading circle.
''' </summary>
Public Class Rpt_TaxWrittenDownSummary
    Dim pclsReport As New clsReport
    Dim pclsData As clsData
    Dim mblnDirty As clsData.Modified
    Private Sub Rpt_TaxWrittenDownSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pclsReport.gf_IntializeForm(Me)
        pclsReport.gf_SetMaxlength(Me, "", Nothing)
    End Sub
    Private Sub Rpt_TaxWrittenDownSummary_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Dim bln_InValidForm As Boolean
        bln_InValidForm = clsData.gf_ValidateAllowViewForm("SingleReport", clsData.UserGroupId, True)
        ' A False result closes the form at once, passing Clean as its modified state.
        If bln_InValidForm = False Then
            clsData.gf_CloseForm(Me, clsData.Modified.Clean)
        End If
    End Sub
    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProcessStripButton.Click, ViewStripButton.Click, CloseStripButton.Click
        Dim LodingThread As System.Threading.Thread = Nothing
        LodingThread = New System.Threading.Thread(AddressOf BackgroundProcessBar)
        Try
            Dim record As Integer = 0
            mdiMain.Cursor = Cursors.WaitCursor
            LodingThread.Priority = System.Threading.ThreadPriority.Highest
            LodingThread.IsBackground = True
            LodingThread.Start()
            WaitForProcessBar(LodingThread)
            ' Buttons are matched by control name through late binding, so renaming a button makes
            ' its click do nothing.
            Select Case sender.name
                Case "ProcessStripButton"
                    ' Process and View make the same call with the same year-end check.
                    If clsExtended.gf_CheckYearEndNotInProgress Then pclsReport.gf_LoadReport(Me)
                Case "ViewStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress Then pclsReport.gf_LoadReport(Me)
                Case "CloseStripButton"
                    clsData.gf_CloseForm(Me, clsData.Modified.Clean)
            End Select
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
        Catch ex As Exception
            ' This repeats the cleanup so the wait cursor and loading circle stop even when
            ' loading fails, before the error handler runs.
            mdiMain.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
End Class
