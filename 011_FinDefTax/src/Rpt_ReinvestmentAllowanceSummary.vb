' A report form that sets itself up through a shared clsReport on load, closes itself once shown
' unless the user's group may view "SingleReport", and runs or closes the report from its toolbar.
' Each toolbar click starts a background thread on BackgroundProcessBar and calls
' WaitForProcessBar before acting on the button. It then loads the report only when
' gf_CheckYearEndNotInProgress returns True. The wait cursor and loading circle are reset whether
' the work succeeds or throws.
Imports FinDefTax.clsData
Public Class Rpt_ReinvestmentAllowanceSummary
    Private pclsReport As New clsReport
    Private pclsData As clsData
    Private mblnDirty As clsData.Modified

    Private Sub Rpt_ReinvestmentAllowanceSummary_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pclsReport.gf_IntializeForm(Me)
        pclsReport.gf_SetMaxlength(Me, "", Nothing)
    End Sub

    Private Sub Rpt_ReinvestmentAllowanceSummary_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The form closes with the Clean state when viewing is not allowed, so it is not treated
        ' as modified.
        If gf_ValidateAllowViewForm("SingleReport", UserGroupId, True) = False Then
            gf_CloseForm(Me, clsData.Modified.Clean)
            Exit Sub
        End If
    End Sub

    Private Sub ToolBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseStripButton.Click, ProcessStripButton.Click, ViewStripButton.Click
        Dim objThread As System.Threading.Thread = Nothing
        objThread = New System.Threading.Thread(AddressOf BackgroundProcessBar)
        Try
            Dim cntFormControl As Integer = 0
            mdiMain.Cursor = Cursors.WaitCursor
            objThread.Priority = System.Threading.ThreadPriority.Highest
            objThread.IsBackground = True
            objThread.Start()
            WaitForProcessBar(objThread)
            ' Matching is late-bound on the control's Name string, so renaming a button silently
            ' drops its case.
            Select Case sender.name
                Case "ProcessStripButton"
                    ' Process and View do the same thing: neither loads the report while the
                    ' year-end check fails.
                    If clsExtended.gf_CheckYearEndNotInProgress = True Then
                        pclsReport.gf_LoadReport(Me)
                    End If
                Case "ViewStripButton"
                    If clsExtended.gf_CheckYearEndNotInProgress = True Then
                        pclsReport.gf_LoadReport(Me)
                    End If
                Case "CloseStripButton"
                    gf_CloseForm(Me, clsData.Modified.Clean)
            End Select
            mdiMain.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False 'After completation of operation progressbar window will invisible
        Catch exp As Exception
            mdiMain.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(exp, True)
        End Try
    End Sub
End Class
