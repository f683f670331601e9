' Lets the user either import an Excel workbook or export a template for a chosen fiscal period.
' The import and export radio buttons set blnImport, and the Process button uses it to choose
' between gf_ImportTB and gf_ExportTemplate on pclsTARAutomationTBImport. pclsTARAutomationAREntry
' is only used at load, to fill the year and period controls. View, process and save permissions
' are all checked against the "MultiIncomeExp" screen name. While processing, the form is disabled
' with a busy indicator, and the Finally block restores it however the work ends.
Imports DrateTix
Imports FMergeControl
Imports FMergeUtilities

Public Class T_AR_Automation_TBImport
    Inherits bsForm

    ''' <summary>
    ''' Validates the inputs and performs the import or export.
    ''' </summary>
    Dim pclsTARAutomationTBImport As New clsTARAutomationTBImport
    Dim pclsTARAutomationAREntry As New clsTARAutomationAREntry

    ''' <summary>
    ''' True while the import radio is checked. Only the radio handler sets it, and Process both
    ''' passes it to gf_Validate and branches on it.
    ''' </summary>
    Dim blnImport As Boolean

    ''' <summary>
    ''' A single folder picker kept for the form's lifetime and reused on each export browse.
    ''' </summary>
    Dim form As New FolderBrowserDialog
    ''' <summary>
    ''' Edits to the location or default-name settings mark this Dirty.
    ''' </summary>
    Dim mblnDirty As Object = clsData.Modified.Clean

    Private Sub T_AR_Automation_TBImport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Always passes Clean, whatever mblnDirty holds.
        clsData.gf_CloseForm2(Me, clsData.Modified.Clean)
    End Sub

    Private Sub T_AR_Automation_TBImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.tabInfomation.SelectedTab = Me.tabpDetails
        ' Removing the Summary tab leaves only the details tab visible.
        tabInfomation.TabPages.Remove(Me.tabpSummary)

        pclsTARAutomationAREntry.gf_IntializeForm(Me.txtYear, Me.cboPeriod, Me.lblPeriod)
        ' If this changes the checked state, the radio handler runs and sets up import mode.
        rbtnImport.Checked = True

        ' Reset to Clean because the handlers triggered above change txtDefaultLoc and
        ' chkDefaultName, which mark the form Dirty.
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub T_AR_Automation_TBImport_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim gstrScreenName As String = "MultiIncomeExp"

        Dim blnAllowView As Boolean

        ' If the user's group may not view the screen, the form closes straight after it appears.
        blnAllowView = clsData.gf_ValidateAllowViewForm(gstrScreenName, clsData.UserGroupId, False)

        If blnAllowView = False Then
            Me.Close()
        End If
    End Sub

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Close()
    End Sub

    Private Sub tlbBsForm_ToolBarbtnProcess_Click() Handles tlbBsForm.ToolBarbtnProcess_Click
        ' Disabling the form stops further clicks while the work runs on the UI thread.
        Me.Enabled = False
        Me.BringToFront()
        Me.Refresh()

        Dim LoadForm As System.Threading.Thread = Nothing
        ' The busy indicator runs on a background thread, so it won't keep the process alive.
        ' WaitForProcessBar is called before the import or export starts.
        LoadForm = New Threading.Thread(AddressOf BackgroundProcessBar)
        Me.Cursor = Cursors.WaitCursor

        LoadForm.Priority = System.Threading.ThreadPriority.Highest
        LoadForm.IsBackground = True
        LoadForm.Start()
        WaitForProcessBar(LoadForm)

        Try
            With pclsTARAutomationTBImport
                ' Order of checks: process permission, then input validation, then save
                ' permission, which applies to imports only.
                If clsData.gf_ValidateAllowProcessForm("MultiIncomeExp", clsData.UserGroupId) Then
                    If .gf_Validate(mdiMain.ErrorProvider, Me.txtDefaultLoc, blnImport, Me.chkDefaultName, Me.txtFileName, Me.cboPeriod, Me.chkAllowReimport) Then
                        If blnImport = True Then
                            If clsData.gf_ValidateAllowSaveForm("MultiIncomeExp", clsData.UserGroupId) = True Then
                                ' The progress bar is reset whether the import succeeds or fails.
                                If .gf_ImportTB(Me.txtDefaultLoc, mdiMain.ErrorProvider, Me.cboPeriod, Me.ProgressBar, Me.Name) = True Then
                                    gclsError.gf_ErrorHandler("ImportSuccess", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                                    ProgressBar.Value = 0
                                Else
                                    ProgressBar.Value = 0
                                End If
                            End If
                        Else

                            ' If the export folder can't be made, nothing happens and no message
                            ' is shown here.
                            If clsExtended.CheckFolderExists(txtDefaultLoc.Text) Then
                                If .gf_ExportTemplate(Me.txtDefaultLoc, Me.txtFileName, Me.cboPeriod, Me.chkDefaultName, Me.Name) = True Then
                                    gclsError.gf_ErrorHandler("ExportSuccess", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                                End If
                            End If
                        End If
                    End If
                End If
            End With

            ' This one-second pause before re-enabling runs only when no exception occurs. Finally
            ' repeats the restore so that every path ends with the form enabled.
            Application.DoEvents()
            Me.BringToFront()
            Activate()
            System.Threading.Thread.Sleep(1000)
            Me.Enabled = True
            Me.BringToFront()
            Me.Refresh()
        Catch ex As Exception
            ' If an abort was requested on this thread, ResetAbort cancels it so that the restore
            ' code still runs. Any other exception is swallowed without a message.
            If (System.Threading.Thread.CurrentThread.ThreadState And System.Threading.ThreadState.AbortRequested) <> 0 Then
                System.Threading.Thread.ResetAbort()
            End If
            System.Threading.Thread.Sleep(1000)
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Me.Enabled = True
            Me.BringToFront()
            Me.Refresh()
        Finally
            Me.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Me.Enabled = True
            Me.BringToFront()
            Me.Refresh()
        End Try
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click

        ' For export, a folder is chosen and "\Export" is appended to it. For example, choosing
        ' C:\Data gives C:\Data\Export.
        If rbtnExport.Checked = True Then

            If form.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK AndAlso form.SelectedPath > "" Then
                txtDefaultLoc.Text = form.SelectedPath & "\Export"
            End If
        Else
            With OpenFileDialog
                ' Import browsing starts in the Export folder under the application's startup path
                ' and lists .xlsx files first.
                .InitialDirectory = Application.StartupPath & "\Export"
                .Filter = "Microsoft Excel Files 2007 (*.xlsx)|*.xlsx|Microsoft Excel Files 1997-2003 (*.xls)|*.xls"
                .DefaultExt = "xls"
                .FilterIndex = 1
                .RestoreDirectory = True
            End With

            If OpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                txtDefaultLoc.Text = OpenFileDialog.FileName
            End If
        End If

    End Sub

    Private Sub txtDefaultLoc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDefaultLoc.TextChanged
        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' Both radios share this handler, so a single switch raises it twice. Each run clears the
    ''' fields before applying the mode's defaults.
    ''' </summary>
    Private Sub rbtnExport_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnExport.CheckedChanged, rbtnImport.CheckedChanged
        txtDefaultLoc.Text = ""
        txtFileName.Text = ""
        chkDefaultName.Checked = False

        If rbtnExport.Checked = True Then
            pnlCheckBox.Visible = False
            blnImport = False
            ' Export uses the default file name and location. Import leaves both blank for the
            ' user to fill in.
            chkDefaultName.Checked = True
            txtDefaultLoc.Text = Application.StartupPath & "\Export"
            lblLocation.Text = "Export location"
            ProgressBar.Visible = False
        Else
            pnlCheckBox.Visible = True
            blnImport = True
            lblLocation.Text = "Import location"
            ProgressBar.Visible = True
        End If
    End Sub

    Private Sub chkDefaultName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDefaultName.CheckedChanged
        ' A checked default name disables the custom name box and clears it.
        If chkDefaultName.Checked = True Then
            txtFileName.Enabled = False
            txtFileName.BackColor = Color.WhiteSmoke
            txtFileName.Text = ""
        Else
            txtFileName.Enabled = True
            txtFileName.BackColor = Color.White
        End If

        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub txtFileName_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFileName.KeyPress
        Try
            ' Blocks the double quote, colon, question mark, pipe, backslash, slash, greater-than,
            ' period, apostrophe, less-than and asterisk, so typed names can't contain path
            ' separators or an extension.
            If Asc(e.KeyChar) = 34 Or Asc(e.KeyChar) = 58 Or Asc(e.KeyChar) = 63 Or Asc(e.KeyChar) = 124 Or Asc(e.KeyChar) = 92 Or Asc(e.KeyChar) = 47 Or Asc(e.KeyChar) = 62 Or Asc(e.KeyChar) = 46 Or Asc(e.KeyChar) = 39 Or Asc(e.KeyChar) = 60 Or Asc(e.KeyChar) = 42 Then
                e.Handled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
