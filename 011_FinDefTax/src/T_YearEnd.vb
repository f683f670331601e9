''' <summary>
''' Year end: a wizard through clsYearEnd. The panels: welcome, the new fiscal year and the backup
''' (grpbPeriodSel), the next year's statutory tax rates (grpbYesDefPeriod), the tax incentive rates
''' and the year to work in afterwards (grpbNoDefPeriod), the process (grpbProgress), the finish.
''' </summary>
Public Class T_YearEnd

    ''' <summary>
    ''' One controller instance serves every step of the wizard, from initialising the form through
    ''' ProcessYearEnd.
    ''' </summary>
    Private pclsYearEnd As New clsYearEnd

    Private Sub T_YearEnd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dtYear As DataTable

        ' The controller prepares the form first; the year list is filled and preselected after
        ' it.
        pclsYearEnd.gf_IntializeForm(Me)

        ' Lists every fiscal year of the company in order and preselects the current year, which
        ' is the year to work in when the user changes nothing.
        dtYear = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, "SELECT FiscalYear FROM M_Year WHERE CompanyID = @CompanyID ORDER BY FiscalYear", _
                                                                New SqlClient.SqlParameter("@CompanyID", gCompanyID)).Tables(0)
        cmbFinYear.DataSource = dtYear
        cmbFinYear.DisplayMember = "FiscalYear"
        cmbFinYear.ValueMember = "FiscalYear"
        cmbFinYear.SelectedValue = gCurrentYear

        ShowPanel(grpbWelcome)
    End Sub

    ''' <summary>
    ''' Exactly one of the six panels is left visible, matched by reference. A group box passed in
    ''' that is not in this array would leave all six hidden.
    ''' </summary>
    Private Sub ShowPanel(ByVal grpbPanel As GroupBox)
        For Each grpb As GroupBox In New GroupBox() {grpbWelcome, grpbPeriodSel, grpbYesDefPeriod, grpbNoDefPeriod, grpbProgress, grpbFinish}
            grpb.Visible = grpb Is grpbPanel
        Next
    End Sub

    ''' <summary>
    ''' Each Next moves on only when its own check passes. The tax-rate and incentive-rate steps
    ''' both call the same gf_Validate with the whole form.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWelcomeNext.Click, btnPeriodSelNext.Click, btnYesDefPeriodNext.Click, btnNoDefPeriodNext.Click
        Select Case sender.name
            Case "btnWelcomeNext"
                If pclsYearEnd.gf_ValidateSystemNetwork(Me) Then ShowPanel(grpbPeriodSel)
            Case "btnPeriodSelNext"
                mdiMain.ErrorProvider.Clear()
                If pclsYearEnd.CheckExistingYear(Me) Then ShowPanel(grpbYesDefPeriod)
            Case "btnYesDefPeriodNext"
                If pclsYearEnd.gf_Validate(Me) Then ShowPanel(grpbNoDefPeriod)
            Case "btnNoDefPeriodNext"
                If pclsYearEnd.gf_Validate(Me) Then ShowPanel(grpbProgress)
        End Select
    End Sub

    ''' <summary>
    ''' Back steps one panel at a time without any checks. From the process panel it returns to the
    ''' incentive-rate panel.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPeriodSelBack.Click, btnYesDefPeriodBack.Click, btnNoDefPeriodBack.Click, btnProgressBack.Click
        Select Case sender.name
            Case "btnPeriodSelBack"
                ShowPanel(grpbWelcome)
            Case "btnYesDefPeriodBack"
                ShowPanel(grpbPeriodSel)
            Case "btnNoDefPeriodBack"
                ShowPanel(grpbYesDefPeriod)
            Case "btnProgressBack"
                ShowPanel(grpbNoDefPeriod)
        End Select
    End Sub

    ''' <summary>
    ''' Needs the YearEnd process right and a Yes to the confirmation. The network check runs again
    ''' here, even though the welcome step already passed it. Process and Back are disabled before
    ''' processing starts, so the run cannot be started twice or left halfway through.
    ''' </summary>
    Private Sub btnProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcess.Click
        If Not gf_ValidateAllowProcessForm("YearEnd", UserGroupId) Then
            Exit Sub
        End If
        If gclsError.gf_ErrorHandler("YearEnd", MessageBoxButtons.YesNo, MessageBoxIcon.Question, True) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If
        If pclsYearEnd.gf_ValidateSystemNetwork(Me) Then
            btnProcess.Enabled = False
            btnProgressBack.Enabled = False
            pclsYearEnd.ProcessYearEnd(Me)
        End If
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If FolderBrowserDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtLocation.Text = FolderBrowserDialog.SelectedPath
        End If
    End Sub

    Private Sub chkBackup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBackup.CheckedChanged
        txtLocation.Enabled = chkBackup.Checked
        btnBrowse.Enabled = chkBackup.Checked
    End Sub

    ''' <summary>
    ''' When rbtnYes is checked, the year to work in afterwards cannot be chosen.
    ''' </summary>
    Private Sub rbtnYes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnYes.CheckedChanged
        cmbFinYear.Enabled = Not rbtnYes.Checked
    End Sub

    ''' <summary>
    ''' Both Cancel on the welcome panel and Finish close the form as Clean, so no unsaved-changes
    ''' prompt is shown.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWelcomeCancel.Click, btnFinish.Click
        clsData.gf_CloseForm(Me, clsData.Modified.Clean)
    End Sub

End Class
