''' <summary>
''' A report form that sets itself up through a shared report helper when it loads, and closes
''' itself on first display if the user's group may not view a single report. Three toolbar buttons
''' share one click handler. It starts a background progress-bar thread and waits on it, then acts
''' on the button's name. The wait cursor and loading circle are reset on both the normal and the
''' exception path.
''' </summary>
Public Class Rpt_IndustrialAdjustmentAllowanceDeductibleSummary

    Private pclsReport As New clsReport
    Private pclsData As clsData
    Private mblnDirty As clsData.Modified

    Private Sub Rpt_IndustrialAdjustmentAllowanceDeductibleSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pclsReport.gf_IntializeForm(Me)
        pclsReport.gf_SetMaxlength(Me, "", Nothing)

    End Sub
    Private Sub Rpt_IndustrialAdjustmentAllowanceDeductibleSummary_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' When the view check returns False, the form is closed as soon as it is shown and is
        ' passed the Clean state.
        If clsData.gf_ValidateAllowViewForm("SingleReport", clsData.UserGroupId, True) = False Then
            clsData.gf_CloseForm(CType(Me, System.Windows.Forms.Form), clsData.Modified.Clean)

        End If
    End Sub

    Private Sub ToolBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcessStripButton.Click, ViewStripButton.Click, CloseStripButton.Click

        Dim objThread As System.Threading.Thread = Nothing
        objThread = New System.Threading.Thread(AddressOf BackgroundProcessBar)

        Try
            Dim nflag As Integer = 0

            'We set the cursor to hour glass
            mdiMain.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' IsBackground True means this thread will not keep the process alive if the
            ' application exits while it is running.
            objThread.Priority = System.Threading.ThreadPriority.Highest
            objThread.IsBackground = True
            objThread.Start()
            WaitForProcessBar(objThread)

            ' The cases match the designer control names through late binding, and there is no
            ' Case Else, so renaming a button makes its click do nothing.
            Select Case sender.name
                Case "ProcessStripButton"

                    ' Process and View do the same thing: the report loads only when no year-end
                    ' run is in progress.
                    If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                        pclsReport.gf_LoadReport(Me)
                    End If
                Case "ViewStripButton"

                    If clsExtended.gf_CheckYearEndNotInProgress() = True Then
                        pclsReport.gf_LoadReport(Me)
                    End If
                Case "CloseStripButton"
                    clsData.gf_CloseForm(Me, clsData.Modified.Clean)
            End Select

            mdiMain.Cursor = System.Windows.Forms.Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
        Catch ex As Exception
            'We are setting the cursor to default
            mdiMain.Cursor = System.Windows.Forms.Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

End Class
