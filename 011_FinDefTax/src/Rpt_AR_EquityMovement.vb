''' <summary>
''' Report form for the equity movement report, whose single report object prepares the period
''' lookup on load and, on the toolbar's process button, validates the period and produces the
''' report. Processing starts a background progress-bar thread and waits on it. It then requires
''' year end not to be in progress before validating. The cursor and loading circle are reset
''' whether processing returns normally or throws.
''' </summary>
Public Class Rpt_AR_EquityMovement
    Inherits bsFormSingle

    Private pclsRptAREquityMovement As New clsRptAREquityMovement

    Private Sub Rpt_AR_EquityMovement_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Always passes the Clean state, whatever period the user selected.
        gf_CloseForm2(Me, clsData.Modified.Clean)
    End Sub

    Private Sub Rpt_AR_EquityMovement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        pclsRptAREquityMovement.gf_IntializeForm(lblPeriod, cboPeriod)
    End Sub

    Private Sub Rpt_AR_EquityMovement_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' If the user group lacks view rights under the MultiReport key, the form closes right
        ' after first display.
        If gf_ValidateAllowViewForm("MultiReport", UserGroupId, True) = False Then
            Close()
        End If
    End Sub

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        ' Reapplied after every binding of the lookup grid, so the FiscalMonth column keeps its
        ' Period caption and 150-pixel width.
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
            processThread.IsBackground = True
            processThread.Start()
            WaitForProcessBar(processThread)
            ' Both the year-end check and validation must pass, in that order, before
            ' gf_ProcessReport receives this form.
            If gf_CheckYearEndNotInProgress() = True Then
                With pclsRptAREquityMovement
                    If .gf_Validate(mdiMain.ErrorProvider, cboPeriod) = True Then
                        .gf_ProcessReport(Me)
                    End If
                End With
            End If
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
        Catch ex As Exception
            ' Same reset as the normal path, so a failure does not leave the wait cursor or
            ' spinner active while the error handler runs.
            Me.Cursor = Cursors.Default
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
            Exit Sub
        End Try
    End Sub


End Class
