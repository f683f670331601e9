''' <summary>
''' This form imports AR items from an Excel file or exports a template to a folder, with the mode
''' picked by two radio buttons. The radio handler sets blnImport and resets the location, file name
''' and default-name fields. Processing then passes these controls to the clsTARAutomationARItem
''' helper. The process button checks permissions, validates through the helper's gf_Validate, and
''' calls either gf_ImportARCAItem or gf_ExportTemplate. While this runs, a progress animation plays
''' on a separate thread and the form is disabled until the Finally block restores it.
''' </summary>
Public Class T_AR_Automation_ARItem

#Region "Declare variables"

    ''' <summary>
    ''' One helper instance per form; it does all the validation, import and export work, with the
    ''' controls passed in as arguments.
    ''' </summary>
    Private pclsTARAutomationARItem As New clsTARAutomationARItem
    ''' <summary>
    ''' Set only by the radio handler: True for import, False for export. It picks the branch taken
    ''' in the process handler.
    ''' </summary>
    Private blnImport As Boolean

    Private form As New FolderBrowserDialog
    ''' <summary>
    ''' Holds a clsData.Modified value, not a Boolean. TextChanged and chkDefaultName set it to
    ''' Dirty, and Load resets it to Clean.
    ''' </summary>
    Private mblnDirty As Object = clsData.Modified.Clean

#End Region

#Region "Private subroutines"

    ''' <summary>
    ''' Passes the Clean value to gf_CloseForm2 rather than this form's mblnDirty field.
    ''' </summary>
    Private Sub T_AR_Automation_ARItem_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Check dirty and saving data before closing
        clsData.gf_CloseForm2(Me, clsData.Modified.Clean)
    End Sub

    Private Sub T_AR_Automation_ARItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tabInfomation.SelectedTab = tabpDetails
        ' Removes the summary page entirely, so only the details page is reachable.
        tabInfomation.TabPages.Remove(tabpSummary)

        rbtnImport.Checked = True
        ' Reset after checking the import button, because that can run the radio handler, clear
        ' txtDefaultLoc and so raise TextChanged, which marks the form Dirty.
        mblnDirty = clsData.Modified.Clean

    End Sub

    Private Sub T_AR_Automation_ARItem_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The check runs on Shown, after Load, so a user without view rights sees the form briefly
        ' before it closes.
        If clsData.gf_ValidateAllowViewForm("MultiSetup", FinDefTax.clsData.UserGroupId, False) = False Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Close form
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub

    Private Sub tlbBsForm_ToolBarbtnProcess_Click() Handles tlbBsForm.ToolBarbtnProcess_Click
        ' The form stays disabled until the Finally block re-enables it, whichever path is taken.
        Me.Enabled = False
        Me.BringToFront()
        Me.Refresh()

        Dim backgroundProcessBarThread As Threading.Thread = Nothing
        backgroundProcessBarThread = New Threading.Thread(AddressOf globalModule.BackgroundProcessBar)

        Me.Cursor = Cursors.WaitCursor
        backgroundProcessBarThread.Priority = Threading.ThreadPriority.Highest
        ' As a background thread it cannot keep the process alive. It is never joined; instead the
        ' Finally block stops LoadingCircle1.
        backgroundProcessBarThread.IsBackground = True
        backgroundProcessBarThread.Start()

        Try
            With pclsTARAutomationARItem
                ' Import passes three gates: process permission, gf_Validate, then save
                ' permission. Export skips the save check but needs the folder to exist.
                If clsData.gf_ValidateAllowProcessForm("MultiSetup", FinDefTax.clsData.UserGroupId) Then
                    If .gf_Validate(FinDefTax.mdiMain.ErrorProvider, _
                                    txtDefaultLoc, _
                                    blnImport, chkDefaultName, txtFileName) Then
                        If blnImport Then
                            If clsData.gf_ValidateAllowSaveForm("MultiSetup", FinDefTax.clsData.UserGroupId) Then
                                ' The helper is given ProgressBar to update. It is reset to 0
                                ' whether the import succeeds or fails.
                                If .gf_ImportARCAItem(txtDefaultLoc, FinDefTax.mdiMain.ErrorProvider, ProgressBar, Name) Then
                                    globalModule.gclsError.gf_ErrorHandler("ImportSuccess", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                                    ProgressBar.Value = 0
                                Else
                                    ProgressBar.Value = 0
                                End If
                            End If
                        Else
                            '---------------------------------------------
                            'Neu kieu la exprot
                            '---------------------------------------------
                            If clsExtended.CheckFolderExists(txtDefaultLoc.Text) Then
                                If .gf_ExportTemplate(txtDefaultLoc, txtFileName, chkDefaultName, Name, chkIncludeData) Then
                                    globalModule.gclsError.gf_ErrorHandler("ExportSuccess", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                                End If
                            End If
                        End If
                    End If
                End If
            End With

            System.Windows.Forms.Application.DoEvents()
            Me.BringToFront()
            Me.Activate()

            ' Sleeps one second on the UI thread before re-enabling the form.
            Threading.Thread.Sleep(1000)
            Me.Enabled = True
            Me.BringToFront()
            Me.Refresh()
        Catch ex As Exception
            If TypeOf ex Is Threading.ThreadAbortException Then
                ' Cancels the pending re-raise of a ThreadAbortException, so cleanup continues
                ' normally.
                Threading.Thread.ResetAbort()
            End If
            Threading.Thread.Sleep(1000)
            globalModule.AnimatedSplashFrom.LoadingCircle1.Active = False
            Me.Enabled = True
            Me.BringToFront()
            Me.Refresh()
        Finally
            ' Runs on every path, so the cursor, loading circle and enabled state are restored
            ' even after an exception.
            Me.Cursor = Cursors.Default
            Windows.Forms.Application.DoEvents()
            globalModule.AnimatedSplashFrom.LoadingCircle1.Active = False
            Me.Enabled = True
            Me.BringToFront()
            Me.Refresh()
        End Try
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        '------------------------------------------------------
        'Neu la Export thi thu muc pelroro vi mac pelroro la 
        'thu muc la thu muc Exprot cua ung dung
        '------------------------------------------------------
        If rbtnExport.Checked = True Then
            If form.ShowDialog(Me) = Windows.Forms.DialogResult.OK AndAlso form.SelectedPath > "" Then
                ' The chosen folder gets "\Export" appended, so picking C:\Data yields
                ' C:\Data\Export.
                txtDefaultLoc.Text = form.SelectedPath & "\Export"
            End If
        Else
            With OpenFileDialog
                .InitialDirectory = Application.StartupPath & "\Export"
                .Filter = "Microsoft Excel Files 2007 (*.xlsx)|*.xlsx|Microsoft Excel Files 1997-2003 (*.xls)|*.xls"
                .DefaultExt = "xls"
                ' Index 1 is the first filter pair, so .xlsx files are listed first.
                .FilterIndex = 1
                .RestoreDirectory = True
            End With

            If OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtDefaultLoc.Text = OpenFileDialog.FileName
            End If
        End If
    End Sub

    Private Sub txtDefaultLoc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDefaultLoc.TextChanged
        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub rbtnExport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnExport.CheckedChanged, rbtnImport.CheckedChanged
        ' Both radio buttons share this handler, so one switch runs it twice. Each run reads
        ' rbtnExport.Checked, so the final state matches the new mode.
        txtDefaultLoc.Text = ""
        txtFileName.Text = ""
        chkDefaultName.Checked = False

        If rbtnExport.Checked = True Then
            pnlCheckBox.Visible = False
            blnImport = False
            ' Checking this runs chkDefaultName_CheckedChanged, which disables and clears
            ' txtFileName.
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
        If chkDefaultName.Checked = True Then
            txtFileName.Enabled = False
            txtFileName.BackColor = Color.WhiteSmoke
            ' The name is cleared because the default name will be used instead.
            txtFileName.Text = ""
        Else
            txtFileName.Enabled = True
            txtFileName.BackColor = Color.White
        End If

        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub txtFileName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFileName.KeyPress
        Try
            ' Setting Handled to True drops any of these eleven character codes before they reach
            ' the text box, so they can never be typed into the file name.
            If Asc(e.KeyChar) = 34 Or Asc(e.KeyChar) = 58 Or Asc(e.KeyChar) = 63 Or Asc(e.KeyChar) = 124 Or Asc(e.KeyChar) = 92 Or Asc(e.KeyChar) = 47 Or Asc(e.KeyChar) = 62 Or Asc(e.KeyChar) = 46 Or Asc(e.KeyChar) = 39 Or Asc(e.KeyChar) = 60 Or Asc(e.KeyChar) = 42 Then
                e.Handled = True
            End If

        Catch ex As Exception

        End Try
    End Sub


#End Region

   
End Class
