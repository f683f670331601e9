' A form that either imports an entry spreadsheet for a chosen fiscal period or exports a template
' to a folder, with the mode picked by two radio buttons. The radio handler sets blnImport and
' resets the location and file-name fields, and the Process button reads blnImport to choose its
' branch. Processing starts a progress thread, checks "MultiTranx" permissions, validates through
' the shared helper object and then calls its import or export method. The exclude-disposal option
' can only be set while include-data or the ARCA-only box is checked.
#Region " Imports "


Imports System
Imports System.Collections.Generic
Imports DrateTix
Imports System.Windows
Imports FMerge
Imports FMergeWizard
Imports FMergeControl
Imports FMergeUtilities
Imports LanleTor
Imports Microsoft.Office.Interop
Imports FinDefTax.TaxImportAR
Imports System.Windows.Forms
Imports Fin_WorkFlow


#End Region

Public Class T_AR_Automation_AREntry
    Inherits FinDefTax.bsForm

#Region " Declaration "

    ''' <summary>
    ''' Single helper instance that initializes the period fields, validates input and performs the
    ''' import and export.
    ''' </summary>
    Private pclsTARAutomationAREntry As New clsTARAutomationAREntry
    ''' <summary>
    ''' True for import and False for export; only the radio handler writes it, and the Process
    ''' handler branches on it.
    ''' </summary>
    Private blnImport As Boolean
    ''' <summary>
    ''' Kept as a field so the same dialog instance is reused on every browse click.
    ''' </summary>
    Private form As New FolderBrowserDialog
    ''' <summary>
    ''' Holds a Modified value: location and default-name changes set it to Dirty, and Load resets
    ''' it to Clean.
    ''' </summary>
    Private mblnDirty As Object = Modified.Clean

#End Region

#Region " Initialization "

    Public Sub New()

        ' This method is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region " Form Event "

    Private Sub T_AR_Automation_AREntry_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Call gf_CloseForm2(Me, Modified.Clean)

    End Sub

    Private Sub T_AR_Automation_AREntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Removing the Summary tab at load leaves Details as the only page.
        Me.tabInfomation.SelectedTab = Me.tabpDetails
        Me.tabInfomation.TabPages.Remove(Me.tabpSummary)
        pclsTARAutomationAREntry.gf_IntializeForm(Me.txtYear, Me.cboPeriod, Me.lblPeriod)
        Me.chkIncludeData.Checked = False
        Me.chkARCAOnly.Checked = False
        Me.chkExcludeDisposal.Checked = False
        ' Stays disabled until include-data or the ARCA-only box is checked (see
        ' chkCommon_CheckedChanged).
        Me.chkExcludeDisposal.Enabled = False
        ' If this changes the check state, the radio handler runs and sets blnImport to True,
        ' shows the option panel and the progress bar, and clears the location.
        Me.rbtnImport.Checked = True
        ' Reset after the handlers fired above, which may have marked the form Dirty.
        mblnDirty = Modified.Clean

    End Sub

    Private Sub T_AR_Automation_AREntry_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' The view check runs on Shown, not Load, so a user without access sees the form load and
        ' then close at once.
        If gf_ValidateAllowViewForm("MultiTranx", UserGroupId, False) = False Then
            Me.Close()
        End If

    End Sub

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns.Item("FiscalMonth").HeaderText = "Period"
            .Columns.Item("FiscalMonth").Width = 150
        End With
    End Sub

#End Region

#Region " Toolbar Event "

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click

        Me.Close()

    End Sub

    Private Sub tlbBsForm_ToolBarbtnProcess_Click() Handles tlbBsForm.ToolBarbtnProcess_Click
        ' Disabling the form blocks a second Process click while work runs.
        Me.Enabled = False
        Me.BringToFront()
        Me.Refresh()

        ' The progress routine runs on a background thread so it cannot keep the application
        ' alive, while the import or export itself runs on the UI thread.
        Dim tempthread As Threading.Thread = Nothing : tempthread = New Threading.Thread(AddressOf BackgroundProcessBar)
        Me.Cursor = Cursors.WaitCursor
        tempthread.Priority = Threading.ThreadPriority.Highest
        tempthread.IsBackground = True
        tempthread.Start()
        WaitForProcessBar(tempthread)
        Try

            ' Processing needs process permission; the import branch also needs save permission,
            ' while the export branch does not.
            If gf_ValidateAllowProcessForm("MultiTranx", UserGroupId) Then

                If pclsTARAutomationAREntry.gf_Validate(mdiMain.ErrorProvider, Me.txtDefaultLoc, blnImport, Me.chkDefaultName, Me.txtFileName, cboPeriod, chkIncludeData, chkARCAOnly) = True Then
                    If blnImport Then
                        If gf_ValidateAllowSaveForm("MultiTranx", UserGroupId) Then
                            If pclsTARAutomationAREntry.gf_ImportARCAEntry(Me.txtDefaultLoc, mdiMain.ErrorProvider, Me.cboPeriod, Me.chkAllowReimport, Me.ProgressBar, Me.Name) = True Then
                                gclsError.gf_ErrorHandler("ImportSuccess", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                                ' The bar is reset whether or not the import succeeds; only
                                ' success shows a message here.
                                ProgressBar.Value = 0
                            Else
                                ProgressBar.Value = 0
                            End If
                        End If
                    Else
                        ' If the export folder can't be made, nothing is exported and no success
                        ' message is shown.
                        If clsExtended.CheckFolderExists(txtDefaultLoc.Text) = True Then
                            ' Export options and the period are passed as controls, and the
                            ' success message appears only when the helper returns True.
                            If pclsTARAutomationAREntry.gf_ExportTemplate(txtDefaultLoc, Me.txtFileName, Me.chkDefaultName, Me.Name, Me.chkIncludeData, Me.chkARCAOnly, Me.chkExcludeDisposal, cboPeriod) = True Then
                                gclsError.gf_ErrorHandler("ExportSuccess", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                            End If
                        End If

                    End If

                End If

            End If
            ' Pending UI messages are pumped, then a one-second pause runs before the form is
            ' re-enabled.
            Application.DoEvents()
            Me.BringToFront()
            Me.Activate()
            System.Threading.Thread.Sleep(1000)

            Me.Enabled = True
            Me.BringToFront()
            Me.Refresh()

        Catch ex As Exception
            ' ResetAbort stops a ThreadAbortException from being rethrown at the end of this Catch
            ' block, so the cleanup below can run.
            If TypeOf ex Is System.Threading.ThreadAbortException Then System.Threading.Thread.ResetAbort()
            System.Threading.Thread.Sleep(1000)
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Me.Enabled = True
            Me.BringToFront()
            Me.Refresh()
        Finally
            ' Runs on both the success and the exception path, so the cursor, loading circle and
            ' enabled state are always restored.
            Me.Cursor = Cursors.Default

            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
            Me.Enabled = True
            Me.BringToFront()
            Me.Refresh()
        End Try

    End Sub

#End Region

#Region " Button Event "

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click

        If rbtnExport.Checked Then
            ' The export location is the chosen folder plus "\Export"; for example, picking
            ' C:\Data gives C:\Data\Export. A cancelled dialog or an empty path leaves the field
            ' unchanged.
            If form.ShowDialog(Me) = Windows.Forms.DialogResult.OK AndAlso form.SelectedPath > "" Then
                Me.txtDefaultLoc.Text = form.SelectedPath & "\Export"
            End If
        Else

            ' In import mode a single Excel file is chosen; FilterIndex 1 starts on the .xlsx
            ' filter.
            With OpenFileDialog
                .InitialDirectory = Application.StartupPath & "\Export"
                .Filter = "Microsoft Excel Files 2007 (*.xlsx)|*.xlsx|Microsoft Excel Files 1997-2003 (*.xls)|*.xls"
                .DefaultExt = "xls"
                .FilterIndex = 1
                .RestoreDirectory = True
            End With

            If OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.txtDefaultLoc.Text = OpenFileDialog.FileName
            End If

        End If

    End Sub

#End Region

#Region " Text Change & Number Validation "

    Private Sub txtDefaultLoc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDefaultLoc.TextChanged

        ' Editing the location clears error markers and marks the form Dirty.
        mdiMain.ErrorProvider.Clear()
        mblnDirty = Modified.Dirty

    End Sub

#End Region

#Region " Checkbox Change Event "

    ''' <summary>
    ''' Both radio buttons are bound here, so one switch runs this twice (for the unchecked and the
    ''' checked button). Fields are cleared first, then mode defaults are applied.
    ''' </summary>
    Private Sub rbtnExport_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnExport.CheckedChanged, rbtnImport.CheckedChanged

        mdiMain.ErrorProvider.Clear()
        Me.txtDefaultLoc.Text = ""
        Me.txtFileName.Text = ""
        Me.chkDefaultName.Checked = False

        If rbtnExport.Checked = True Then
            pnlCheckBox.Visible = False
            blnImport = False
            ' Export defaults to the generated file name and the Export folder under the
            ' application's startup path.
            Me.chkDefaultName.Checked = True
            Me.txtDefaultLoc.Text = Application.StartupPath & "\Export"
            lblLocation.Text = "Export location"
            ProgressBar.Visible = False
        Else
            pnlCheckBox.Visible = True
            blnImport = True
            lblLocation.Text = "Import location"
            ProgressBar.Visible = True
        End If

    End Sub

    Private Sub chkDefaultName_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDefaultName.CheckedChanged

        mdiMain.ErrorProvider.Clear()

        ' Checking the box empties and disables the file-name field so no custom name reaches
        ' validation.
        If Me.chkDefaultName.Checked = True Then
            Me.txtFileName.Enabled = False
            Me.txtFileName.BackColor = Drawing.Color.WhiteSmoke
            Me.txtFileName.Text = ""
        Else
            Me.txtFileName.Enabled = True
            Me.txtFileName.BackColor = Drawing.Color.White
        End If
        mblnDirty = Modified.Dirty

    End Sub

    Private Sub txtFileName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFileName.KeyPress

        Try

            mdiMain.ErrorProvider.Clear()
            ' Keystrokes whose character code is in this set are marked handled and never reach
            ' the text box; exceptions are swallowed so typing is never interrupted.
            If (Asc(e.KeyChar) = 34 Or Asc(e.KeyChar) = 58 Or Asc(e.KeyChar) = 63 Or Asc(e.KeyChar) = 124 _
                Or Asc(e.KeyChar) = 92 Or Asc(e.KeyChar) = 47 Or Asc(e.KeyChar) = 62 Or Asc(e.KeyChar) = 46 _
                Or Asc(e.KeyChar) = 39 Or Asc(e.KeyChar) = 60 Or Asc(e.KeyChar) = 42) Then e.Handled = True

        Catch ex As Exception

        End Try

    End Sub

    Private Sub chkIncludeData_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncludeData.CheckedChanged
        chkCommon_CheckedChanged()
    End Sub

    Private Sub chkARCAOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkARCAOnly.CheckedChanged
        chkCommon_CheckedChanged()
    End Sub

    ''' <summary>
    ''' Shared by both option boxes so the exclude-disposal state always follows their combined
    ''' value.
    ''' </summary>
    Private Sub chkCommon_CheckedChanged()

        mdiMain.ErrorProvider.Clear()

        If (Me.chkIncludeData.Checked = True Or Me.chkARCAOnly.Checked) Then
            Me.chkExcludeDisposal.Enabled = True
        Else
            ' Unchecked before disabling so a disabled exclude-disposal box cannot stay checked
            ' and be passed to the export.
            Me.chkExcludeDisposal.Checked = False
            Me.chkExcludeDisposal.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Only clears existing error markers; the value is read at export time.
    ''' </summary>
    Private Sub chkExcludeDisposal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExcludeDisposal.CheckedChanged
        mdiMain.ErrorProvider.Clear()
    End Sub

#End Region

End Class
