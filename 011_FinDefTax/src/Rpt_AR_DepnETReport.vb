''' <summary>
''' Report form that lets the user pick a period and, from the toolbar's process button, produce the
''' DepnET report. Period lookup setup and validation go through the capital-allowance report
''' object, while the report itself is produced by the DepnET report object, which is handed this
''' form. Processing starts a background progress-bar thread and waits on it. It then requires year
''' end not to be in progress and the period to validate before producing the report. On load, a
''' YEAR transaction year type hides the monthly/YTD choice and forces monthly.
''' </summary>
Public Class Rpt_AR_DepnETReport
    Inherits bsFormSingle

    ''' <summary>
    ''' The period lookup is initialised and validated through this object even though a different
    ''' object produces the report.
    ''' </summary>
    Private pclsRptARCapitalAllowance As New clsRptARCapitalAllowance
    Private pclsRptARDepnETReport As New clsRptARDepnETReport

    Private Sub Rpt_AR_DepnETReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        gf_CloseForm2(Me, clsData.Modified.Clean)
    End Sub

    Private Sub Rpt_AR_DepnETReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        pclsRptARCapitalAllowance.gf_IntializeForm(lblPeriod, cboPeriod)

        ' Any value other than YEAR preselects YTD and leaves both options visible.
        If gTransactionYearType <> "YEAR" Then
            rbtnYTD.Checked = True
        Else
            rbtnMonthly.Visible = False
            rbtnYTD.Visible = False
            rbtnMonthly.Checked = True
        End If

    End Sub

    Private Sub Rpt_AR_DepnETReport_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Runs after Load has filled the period lookup; if the user group lacks view rights under
        ' the MultiReport key, the form closes right after first display.
        If gf_ValidateAllowViewForm("MultiReport", UserGroupId, True) = False Then
            Close()
        End If
    End Sub

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        ' Reapplied every time the lookup grid finishes binding, so a rebind does not lose the
        ' Period caption or the 150-pixel width.
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    Private Sub Close_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub

    Private Sub ProcessClick() Handles tlbBsForm.ToolBarbtnProcess_Click
        Try
            Me.Cursor = Cursors.WaitCursor

            Dim processThread As System.Threading.Thread = Nothing
            processThread = New System.Threading.Thread(AddressOf BackgroundProcessBar)
            processThread.Priority = System.Threading.ThreadPriority.Highest
            ' As a background thread it cannot keep the process running on exit; WaitForProcessBar
            ' gets the thread before any check runs.
            processThread.IsBackground = True
            processThread.Start()
            WaitForProcessBar(processThread)
            ' Year end is checked first, so validation and report generation are both skipped
            ' while year end is in progress. A failed validation also ends processing without a
            ' report.
            If gf_CheckYearEndNotInProgress() = True Then
                If pclsRptARCapitalAllowance.gf_Validate(mdiMain.ErrorProvider, cboPeriod) = True Then
                    pclsRptARDepnETReport.gf_ProcessReport(Me)
                End If
            End If
            ' Reached whether or not the checks passed, so the cursor and loading circle are
            ' always reset on a normal return.
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
        Catch ex As Exception
            ' Repeats the reset so an exception does not leave the wait cursor or spinner active
            ' while the error is reported.
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
            Exit Sub
        End Try
    End Sub

End Class
