' Runs a form that either imports a mapping workbook or exports a template workbook, handing the
' actual work to clsTARAutomationMapping. The Import and Export radio buttons share one handler,
' which sets blnImport and resets the location, file-name and default-name controls. The browse
' button fills the location according to that mode. The toolbar Process button checks the process
' permission and validates the inputs, then runs the import or export while a background thread
' animates a busy indicator. Edits to the inputs mark the form dirty through mblnDirty.
Imports System.Threading
Imports Excel = Microsoft.Office.Interop.Excel
Imports DrateTix

Public Class T_AR_Automation_Mapping
#Region "Declaration"
    Dim pclsTARAutomationMapping As New clsTARAutomationMapping
    ''' <summary>
    ''' True in Import mode and False in Export mode; only the radio-button handler sets it, and the
    ''' Process button reads it to choose the branch.
    ''' </summary>
    Dim blnImport As Boolean
    Private form As New FolderBrowserDialog
    Private mblnDirty As Object = clsData.Modified.Clean

#End Region

    Private Sub T_AR_Automation_Mapping_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        clsData.gf_CloseForm2(Me, clsData.Modified.Clean)
    End Sub

    ''' <summary>
    ''' The Summary tab is removed, so only the Details tab is shown.
    ''' </summary>
    Private Sub T_AR_Automation_Mapping_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set defaults
        tabInfomation.SelectedTab = tabpDetails
        tabInfomation.TabPages.Remove(tabpSummary)
        rbtnImport.Checked = True
        ' Setting the radio button and the text can raise TextChanged and CheckedChanged, which
        ' mark the form Dirty, so the flag is reset to Clean last.
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub T_AR_Automation_Mapping_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' A user group without view permission for this screen gets the form closed as soon as it
        ' appears.
        If Not clsData.gf_ValidateAllowViewForm("MultiCOMapping", clsData.UserGroupId, False) Then
            Me.Close()
        End If
    End Sub

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Me.Close()
    End Sub

    Private Sub tlbBsForm_ToolBarbtnProcess_Click() Handles tlbBsForm.ToolBarbtnProcess_Click
        ' The form is disabled first so it takes no input while the busy animation thread starts
        ' and the long import or export runs on the UI thread.
        Me.Enabled = False
        Me.BringToFront()
        Me.Refresh()
        Dim animThread As Thread = Nothing
        animThread = New Thread(AddressOf BackgroundProcessBar)
        Me.Cursor = Cursors.WaitCursor
        animThread.Priority = ThreadPriority.Highest
        animThread.IsBackground = True
        animThread.Start()
        WaitForProcessBar(animThread)

        Try
            With pclsTARAutomationMapping
                If clsData.gf_ValidateAllowProcessForm("MultiCOMapping", clsData.UserGroupId) Then
                    ' Validation reports problems through the main window's ErrorProvider; if it
                    ' fails, neither import nor export runs.
                    If .gf_Validate(mdiMain.ErrorProvider, txtDefaultLoc, blnImport, chkDefaultName, txtFileName) Then
                        If blnImport Then
                            ' Import
                            If .gf_ImportCOAMapping(txtDefaultLoc, mdiMain.ErrorProvider, ProgressBar, Me.Name) Then
                                gclsError.gf_ErrorHandler("ImportSuccess", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                                ' The progress bar is reset whether the import succeeds or fails,
                                ' so the next run starts from zero.
                                ProgressBar.Value = 0
                            Else
                                ProgressBar.Value = 0
                            End If
                        Else
                            ' Export
                            If clsExtended.CheckFolderExists(txtDefaultLoc.Text) Then
                                If .gf_ExportTemplate(txtDefaultLoc, txtFileName, chkDefaultName, Me.Name) Then
                                    gclsError.gf_ErrorHandler("ExportSuccess", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                                End If
                            End If
                        End If
                    End If
                End If
            End With
            Application.DoEvents()
            Me.BringToFront()
            Me.Activate()
            Thread.Sleep(1000)
            Me.Enabled = True
            Me.BringToFront()
            Me.Refresh()
        Catch ex As Exception
            ' The exception is swallowed; a ThreadAbortException is cancelled here so it is not
            ' raised again at the end of the Catch block.
            If TypeOf ex Is ThreadAbortException Then Thread.ResetAbort()
            Thread.Sleep(1000)
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Me.Enabled = True
            Me.BringToFront()
            Me.Refresh()
        Finally
            ' Whatever happens, the cursor, the busy indicator and the enabled state are restored
            ' here, so the form cannot stay locked.
            Me.Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Me.Enabled = True
            Me.BringToFront()
            Me.Refresh()
        End Try
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If rbtnExport.Checked Then
            ' The dialog instance lives as long as the form.
            If form.ShowDialog(Me) = Windows.Forms.DialogResult.OK AndAlso form.SelectedPath > "" Then
                txtDefaultLoc.Text = form.SelectedPath & "\Export"
            End If
        Else
            ' In Import mode a single workbook file is chosen; the filter lists .xls first, and
            ' FilterIndex 1 makes that the default.
            With OpenFileDialog
                .InitialDirectory = Application.StartupPath & "\Export"
                .Filter = "Microsoft Excel Files 1997-2003 (*.xls)|*.xls|Microsoft Excel Files 2007 (*.xlsx)|*.xlsx"
                .DefaultExt = "xls"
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

    ''' <summary>
    ''' Both radio buttons raise this handler, so it can run twice on one switch; each run reads
    ''' only rbtnExport.Checked, so the final state is the same.
    ''' </summary>
    Private Sub rbtnExport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnImport.CheckedChanged, rbtnExport.CheckedChanged
        ' All fields are cleared first, so switching modes never carries a path or file name from
        ' one mode into the other.
        txtDefaultLoc.Text = ""
        txtFileName.Text = ""
        chkDefaultName.Checked = False
        If rbtnExport.Checked Then
            pnlCheckBox.Visible = False
            blnImport = False
            ' Export defaults to the default file name and the application's "\Export" folder, and
            ' it hides the progress bar, which only the import updates.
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
        ' When the default name is checked, any typed file name is cleared and the box is locked.
        If chkDefaultName.Checked Then
            txtFileName.Enabled = False
            txtFileName.BackColor = Color.WhiteSmoke
            txtFileName.Text = ""
        Else
            txtFileName.Enabled = True
            txtFileName.BackColor = Color.White
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub txtFileName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFileName.KeyPress
        Try
            ' These ASCII codes are the double quote, colon, question mark, vertical bar,
            ' backslash, slash, greater-than, period, apostrophe, less-than and asterisk. Marking
            ' the key handled stops it from being typed, so the name cannot carry a path, an
            ' extension or wildcard characters.
            If Asc(e.KeyChar) = 34 _
               Or Asc(e.KeyChar) = 58 _
               Or Asc(e.KeyChar) = 63 _
               Or Asc(e.KeyChar) = 124 _
               Or Asc(e.KeyChar) = 92 _
               Or Asc(e.KeyChar) = 47 _
               Or Asc(e.KeyChar) = 62 _
               Or Asc(e.KeyChar) = 46 _
               Or Asc(e.KeyChar) = 39 _
               Or Asc(e.KeyChar) = 60 _
               Or Asc(e.KeyChar) = 42 Then
                e.Handled = True
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
