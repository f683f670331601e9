''' <summary>
''' Windows form that lets the user choose a fiscal period and produce the statutory income report.
''' A shared capital-allowance helper initialises and validates the period lookup, while the report
''' object generates the output using this form. A user-group permission check runs after the form
''' is shown. The Process toolbar button runs the report while a background thread animates a
''' progress indicator.
''' </summary>
Public Class Rpt_AR_J2StatutoryIncET
    'Statutory JI Stream
    Private pclsRptARCapitalAllowance As New clsRptARCapitalAllowance

    Private pclsRptARJ2StatutoryIncET As New clsRptARJ2StatutoryIncET

    Private Sub Rpt_AR_J2StatutoryIncErrTrack_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        gf_CloseForm2(Me, clsData.Modified.Clean)
    End Sub

    Private Sub Rpt_AR_J2StatutoryIncErrTrack_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        pclsRptARCapitalAllowance.gf_IntializeForm(lblPeriod, cboPeriod)
    End Sub

    Private Sub Rpt_AR_J2StatutoryIncET_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' A failed permission check closes the form, and the FormClosing cleanup still runs with a
        ' Clean modified state.
        If gf_ValidateAllowViewForm("MultiReport", clsData.UserGroupId, True) = False Then Me.Close()
    End Sub

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        Dim dgv As DataGridView = cboPeriod.frmLookUpDGV.dgvLookUp

        dgv.Columns.Item("FiscalMonth").HeaderText = "Period"
        dgv.Columns.Item("FiscalMonth").Width = 150
        dgv = Nothing
    End Sub

    Private Sub Close_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub

    Private Sub ProcessClick() Handles tlbBsForm.ToolBarbtnProcess_Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim th As Threading.Thread = Nothing
            th = New Threading.Thread(AddressOf globalModule.BackgroundProcessBar)
            th.Priority = Threading.ThreadPriority.Highest
            th.IsBackground = True
            ' The animation thread is marked as background so it cannot keep the process alive;
            ' the report itself runs on the UI thread below.
            th.Start()

            If gf_CheckYearEndNotInProgress() Then
                If pclsRptARCapitalAllowance.gf_Validate(mdiMain.ErrorProvider, cboPeriod) Then
                    Call pclsRptARJ2StatutoryIncET.gf_ProcessReport(Me)
                End If
            End If
            Me.Cursor = Cursors.Default
            globalModule.AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            globalModule.AnimatedSplashFrom.LoadingCircle1.Active = False
            Application.DoEvents()
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
End Class
