' Windows form that keeps named batch settings (import and export folders, start row, four column
' letters and a file prefix) and uses them to convert every chosen .xls or .xlsx workbook in the
' import folder, sheet by sheet, into exported files. The Import button fills the dgExcel grid
' with one row per workbook, and Process then walks those rows. For each sheet, Process copies it
' to a temporary file through pclsTARFormatTB, reads it back into datasets, checks it, and exports
' it, leaving a status text and colour on the row. Choosing a batch in cboBatch loads its saved
' settings, and the toolbar saves or deletes them. mblnDirty tracks unsaved edits and sBatchName
' remembers the last batch accepted, and both feed the prompts shown before closing or switching
' batch.
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports System.Data
Imports GlobalMod.clsData
Imports System.IO
Imports System.Threading

Public Class T_AR_FormatTB
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the answer from clsData.gf_NavigateRecord when cboBatch_Validated asks what to do with
    ''' unsaved edits before switching batch.
    ''' </summary>
    Private lngMessage As MsgBoxResult
    ''' <summary>
    ''' Single helper instance through which this form runs every permission check, validation,
    ''' save, delete and spreadsheet step.
    ''' </summary>
    Private pclsTARFormatTB As New clsTARFormatTB
    ''' <summary>
    ''' Typed Object but only ever given clsData.Modified values. Text edits and batch changes set
    ''' it to Dirty; load, save and delete set it back to Clean. It is passed to gf_CloseForm and
    ''' gf_NavigateRecord.
    ''' </summary>
    Public mblnDirty As Object = clsData.Modified.Clean
    ''' <summary>
    ''' Name of the batch last accepted by cboBatch_Validated. An empty string means none is loaded
    ''' yet, which is how that handler tells a first choice from a switch.
    ''' </summary>
    Private sBatchName As String = ""

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    ''' <summary>
    ''' Sets up the grids and batch lookup, then defaults the export folder to follow the import
    ''' folder. mblnDirty is set to Clean after those steps, so text changes they raise do not leave
    ''' the form marked as edited. The form closes if view permission is refused.
    ''' </summary>
    Private Sub T_AR_FormatTB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pclsTARFormatTB.gf_IntializeFromatExcelForm(dgExcel, dgResult, cboBatch)
        chkSameAsImport.Checked = True
        mblnDirty = clsData.Modified.Clean
        If Not clsData.gf_ValidateAllowViewForm("MultiIncomeExp", clsData.UserGroupId, False) Then
            Me.Close()
        End If
    End Sub

#Region " Toolbar Control "

    ''' <summary>
    ''' gf_CloseForm receives the dirty flag. Only a Yes answer goes on to the Save and Close path,
    ''' and that path closes the form itself once the save succeeds.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        If clsData.gf_CloseForm(Me, mblnDirty) = DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        End If
    End Sub

    ''' <summary>
    ''' Needs a batch name. gf_RetrieveDeleteRecordFormatTB turns it into a record number, and zero
    ''' means there is nothing to delete. The record is removed through gf_SaveRecord with its
    ''' last-but-one argument set to True, while the save handlers pass False. After a confirmed
    ''' delete, the form is cleared, the grids are set up again and the form is marked Clean.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        Dim intDeleteRecord As Integer
        If cboBatch.Text = "" Then Return
        intDeleteRecord = pclsTARFormatTB.gf_RetrieveDeleteRecordFormatTB(cboBatch.Text)
        If intDeleteRecord = 0 Then
            Return
        End If

        Dim errProvider As New ErrorProvider
        Dim BackgroundProgressBar As Threading.Thread = Nothing
        ' The progress animation runs on its own thread. IsBackground lets the application exit
        ' without waiting for it. The Finally block switches off
        ' AnimatedSplashFrom.LoadingCircle1, so the animation stops even when the delete throws.
        BackgroundProgressBar = New Threading.Thread(AddressOf BackgroundProcessBar)
        Cursor = Cursors.WaitCursor
        BackgroundProgressBar.Priority = Threading.ThreadPriority.Highest
        BackgroundProgressBar.IsBackground = True
        BackgroundProgressBar.Start()
        WaitForProcessBar(BackgroundProgressBar)

        Try
            With pclsTARFormatTB
                If .gf_ValidateUserSecurities("MultiIncomeExp", False) Then
                    If gf_DeleteTrans(intDeleteRecord) = Windows.Forms.DialogResult.Yes Then
                        If .gf_SaveRecord(dgExcel, cboBatch, txtImportLocation, txtExportLocation, txtStartRow, txtAccCode, txtDesc, txtDr, txtCr, txtPrefix, True, Me.Name) Then
                            clearForm()
                            pclsTARFormatTB.gf_IntializeFromatExcelForm(dgExcel, dgResult, cboBatch)
                            mblnDirty = clsData.Modified.Clean
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        Finally
            Cursor = Cursors.Default
            Application.DoEvents()
            AnimatedSplashFrom.LoadingCircle1.Active = False
        End Try
    End Sub

    ''' <summary>
    ''' Permission check, then validation in "Save" mode, then save. The form closes only when all
    ''' three succeed. An exception goes to gf_ErrorHandler and the form stays open with its data.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        Try
            With pclsTARFormatTB
                If .gf_ValidateUserSecurities("MultiIncomeExp", True) Then
                    If .gf_Validate(ErrorProvider, txtImportLocation, cboBatch, txtExportLocation, txtAccCode, txtDesc, txtDr, txtCr, txtPrefix, "Save") Then
                        If .gf_SaveRecord(dgExcel, cboBatch, txtImportLocation, txtExportLocation, txtStartRow, txtAccCode, txtDesc, txtDr, txtCr, txtPrefix, False, Me.Name) Then
                            Me.Close()
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same save chain as Save and Close, but afterwards it resets the form for the next batch.
    ''' clearForm's text changes raise Form_Textchanged, which marks the form Dirty because the
    ''' prefix is non-empty, so Clean must be set after them. sBatchName is emptied so the next name
    ''' typed counts as a first choice in cboBatch_Validated.
    ''' </summary>
    Private Sub tlbBsForm_SaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        Try
            With pclsTARFormatTB
                If .gf_ValidateUserSecurities("MultiIncomeExp", True) Then
                    If .gf_Validate(ErrorProvider, txtImportLocation, cboBatch, txtExportLocation, txtAccCode, txtDesc, txtDr, txtCr, txtPrefix, "Save") Then
                        If .gf_SaveRecord(dgExcel, cboBatch, txtImportLocation, txtExportLocation, txtStartRow, txtAccCode, txtDesc, txtDr, txtCr, txtPrefix, False, Me.Name) Then
                            clearForm()
                            pclsTARFormatTB.gf_IntializeFromatExcelForm(dgExcel, dgResult, cboBatch)
                            txtPrefix.Text = "TB"
                            mblnDirty = clsData.Modified.Clean
                            sBatchName = ""
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Runs the conversion over the rows listed by Import. The form is disabled and a progress
    ''' animation starts. Then both folders and the column settings are checked, and each ticked row
    ''' is handled one workbook at a time. Per-row flags collect sheet-level failures and turn them
    ''' into one status message, and a row only reaches "Completed" when no failure was flagged and
    ''' its audit entry is written.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnProcess_Click() Handles tlbBsForm.ToolBarbtnProcess_Click
        Dim xlApp As Excel.Application
        Dim xlWBM As Excel.Workbook
        Dim xlwkS As Excel.Worksheet
        Dim strTemp As String
        Dim strAccountCode As String
        Dim strDescription As String
        Dim strDr As String
        Dim strCr As String
        Dim objCashFlow As Object
        Dim intAccountCode As Integer
        Dim intDescription As Integer
        Dim intDr As Integer
        Dim intCr As Integer
        Dim strExt As String
        Dim strSaveTB As String
        Dim i As Integer
        Dim intImportStatus As Object
        Dim strImportStatusMsg As String
        Dim blnImportSuccess As Boolean
        Dim blnProcessExcel As Boolean
        Dim blnExportSuccess As Boolean
        Dim blnComputeTransgressX As Boolean
        Dim dsTB As DataSet
        Dim dsTemp As DataSet
        Dim intStartRow As Integer
        Dim blnChecking As Boolean
        Dim blnFindingTBError As Object
        Dim intStartColumn As Integer
        Dim intId As Integer
        Dim intLastColumn As Integer
        Dim blnNotLastColumn As Object
        Dim blnLastRow As Object
        ' Permission key shared with the other toolbar actions on this form.
        Dim strFlag As String = "MultiIncomeExp"

        If pclsTARFormatTB.gf_ValidateBatchProcessUserSecurities(strFlag) Then
            ' The form stays disabled for the whole run, so the user cannot start a second run or
            ' edit settings mid-way. Both the normal exit and the Finally block enable it again.
            Me.Enabled = False
            Me.BringToFront()
            Me.Refresh()
            Dim BackgroundProgressBar As Threading.Thread = Nothing
            BackgroundProgressBar = New Threading.Thread(AddressOf BackgroundProcessBar)
            Cursor = Cursors.WaitCursor
            BackgroundProgressBar.Priority = Threading.ThreadPriority.Highest
            BackgroundProgressBar.IsBackground = True
            BackgroundProgressBar.Start()
            WaitForProcessBar(BackgroundProgressBar)
            Try
                dgResult.Rows.Clear()
                dgResult.Rows.Clear()
                ErrorProvider.Clear()
                blnImportSuccess = False
                ' This message and blnImportSuccess are also reset for each row in the file
                ' loop, so values from one workbook do not carry over to the next rows.
                strImportStatusMsg = ""
                intImportStatus = 0

                ' Clears every row's error text, status, progress and colour before validation. A
                ' run that stops at the folder checks still shows no stale results.
                With dgExcel
                    If .RowCount > 0 Then
                        For i = 0 To .RowCount - 1 Step 1
                            .Rows(i).Cells(1).ErrorText = ""
                            .Rows(i).Cells("Status").Value = ""
                            .Rows(i).Cells("Progress").Value = 0
                            .Rows(i).Cells("Status").Style.BackColor = Color.White
                            Application.DoEvents()
                        Next
                    End If
                End With

                ' Exit Sub inside the Try still runs the Finally block, so the cursor, animation
                ' and enabled state are restored on these early exits.
                If clsExtended.CheckFolderExists(txtImportLocation.Text) = False Then
                    ErrorProvider.SetError(btnBrowseImport, resourcesError.GetString("locationNotExists"))
                    Exit Sub
                End If

                If clsExtended.CheckFolderExists(txtExportLocation.Text) = False Then
                    ErrorProvider.SetError(btnBrowseExport, resourcesError.GetString("locationNotExists"))
                    Exit Sub
                End If

                ' Validation runs in "Export" mode and may report problems on other controls
                ' through ErrorProvider.
                If pclsTARFormatTB.gf_Validate(ErrorProvider, txtImportLocation, cboBatch, txtExportLocation, txtAccCode, txtDesc, txtDr, txtCr, txtPrefix, "Export") Then
                    If dgExcel.RowCount > 0 Then
                        With pclsTARFormatTB
                            ' Each column letter setting becomes a column number through
                            ' gf_FindColumnNumber, which is given the text and its length.
                            intAccountCode = .gf_FindColumnNumber(txtAccCode.Text, txtAccCode.Text.Length)
                            intDescription = .gf_FindColumnNumber(txtDesc.Text, txtDesc.Text.Length)
                            intDr = .gf_FindColumnNumber(txtDr.Text, txtDr.Text.Length)
                            intCr = .gf_FindColumnNumber(txtCr.Text, txtCr.Text.Length)
                        End With
                        ' Upper-cased, trimmed letters are kept separately for gf_CreateTempFile
                        ' and gf_ChangeExcelFormat, which take letters rather than numbers.
                        strAccountCode = txtAccCode.Text.ToUpper.Trim
                        strDescription = txtDesc.Text.ToUpper.Trim
                        strDr = txtDr.Text.ToUpper.Trim
                        strCr = txtCr.Text.ToUpper.Trim

                        For i = 0 To dgExcel.RowCount - 1 Step 1
                            dgExcel.Rows(i).Cells(1).ErrorText = ""
                            dgExcel.Rows(i).Cells("Status").Value = ""
                            dgExcel.Rows(i).Cells("Progress").Value = 0
                            dgExcel.Rows(i).Cells("Status").Style.BackColor = Color.White
                            Application.DoEvents()

                            ' Reset per row so one workbook's export result cannot mark another as
                            ' exported.
                            blnProcessExcel = False
                            blnExportSuccess = False

                            ' Only rows whose column 4 value is True are processed. A ticked row
                            ' with an empty export folder gets an error text instead of a status.
                            If dgExcel.Rows(i).Cells(4).Value = True Then
                                If dgExcel.Rows(i).Cells(1).Value <> "" Then
                                    dgExcel.Rows(i).Cells("Status").Value = "Processing..."
                                    Application.DoEvents()

                                    strTemp = dgExcel.Rows(i).Cells(0).Value
                                    blnFindingTBError = False
                                    blnNotLastColumn = False
                                    blnLastRow = False
                                    blnImportSuccess = False
                                    strImportStatusMsg = ""

                                    ' Import only lists .xls and .xlsx files, so the name has a
                                    ' dot. The extension is taken from the last dot and the base
                                    ' name is what comes before it: "Jan.xlsx" gives ".xlsx",
                                    ' which is found at index 3, leaving "Jan" as the output name.
                                    strExt = strTemp.Substring(strTemp.LastIndexOf("."))
                                    strSaveTB = ""
                                    objCashFlow = ""
                                    ' One fixed temporary file in the export folder is reused for
                                    ' every sheet. It is deleted after each sheet and again after
                                    ' the row, so a later sheet never reads an earlier one's data.
                                    strSaveTB = txtExportLocation.Text + "\" + "TempFilezzz000999.xls"
                                    intId = strTemp.IndexOf(strExt)
                                    strTemp = strTemp.Substring(0, intId)

                                    pclsTARFormatTB.gf_ChkColumnNo(intAccountCode, intDescription, intDr, intCr, intStartColumn, strExt)
                                    Try
                                        ' Starts a late-bound Excel instance with alerts turned
                                        ' off, so no dialog blocks the run. It then opens the full
                                        ' path that Import stored in the row's Cells(0).Tag.
                                        xlApp = DirectCast(CreateObject("Excel.Application"), Excel.Application)
                                        xlApp.DisplayAlerts = False
                                        xlWBM = xlApp.Workbooks.Open(dgExcel.Rows(i).Cells(0).Tag)

                                        Dim ProgressIncrement As Integer
                                        Dim arrTempFileNames As New ArrayList
                                        Dim TempFileNo As Integer
                                        ' 100 divided by the sheet count is rounded to an Integer
                                        ' and then reduced by one. With 3 sheets, 33.3 becomes 33
                                        ' and then 32, so progress ends at 96 and leaves the last
                                        ' step to the "Completed" value of 100. With 1 sheet the
                                        ' step is 99.
                                        ProgressIncrement = 100 / xlWBM.Worksheets.Count
                                        ProgressIncrement = ProgressIncrement - 1

                                        ' Only the sheet names are read from the open workbook.
                                        ' Excel is then shut through gf_KillExcelProcess before
                                        ' any sheet is handled, and each sheet is afterwards read
                                        ' from the temporary copy.
                                        For Each xlwkS In xlWBM.Worksheets
                                            arrTempFileNames.Add(xlwkS.Name)
                                        Next
                                        clsExtended.gf_KillExcelProcess(xlApp, xlWBM)
                                        For TempFileNo = 0 To arrTempFileNames.Count - 1
                                            dgExcel.Rows(i).Cells("Progress").Value = dgExcel.Rows(i).Cells("Progress").Value + (ProgressIncrement)
                                            Application.DoEvents()

                                            dsTB = New DataSet
                                            dsTemp = New DataSet
                                            intStartRow = 0
                                            intLastColumn = 0
                                            ' The last column is worked out from the four column
                                            ' numbers and passed to gf_CreateTempFile along with
                                            ' the source path, sheet name and temporary path.
                                            intLastColumn = pclsTARFormatTB.gf_RetrieveLastColumn(intAccountCode, intDescription, intDr, intCr)
                                            With pclsTARFormatTB
                                                .gf_CreateTempFile(dgExcel.Rows(i).Cells(0).Tag, arrTempFileNames(TempFileNo), txtExportLocation.Text, strSaveTB, intLastColumn, strAccountCode, strDescription)
                                                ' The text box is converted implicitly and one is
                                                ' added, so "5" becomes 6. Non-numeric text throws
                                                ' and is caught by the inner Catch below.
                                                intStartRow = txtStartRow.Text + 1
                                                ' The temporary copy is always read as "Sheet1" into
                                                ' both dsTemp and dsTB. A False result is treated as
                                                ' a failed sheet further down.
                                                blnChecking = .ExcelConnection(strSaveTB, dsTemp, dsTB, "Sheet1", intStartRow, intAccountCode, intDescription, intDr, intCr, False, False, "", False, "")
                                            End With


                                            If blnChecking Then
                                                With pclsTARFormatTB
                                                    ' When gf_HandleExcelColumn rejects the sheet, Exit
                                                    ' Try leaves the whole sheet loop. Later sheets of
                                                    ' this workbook are skipped, and the row goes on to
                                                    ' the status logic with whatever flags were already
                                                    ' set.
                                                    If .gf_HandleExcelColumn(dsTemp, dgExcel, i, arrTempFileNames(TempFileNo)) = False Then
                                                        If System.IO.File.Exists(strSaveTB) Then
                                                            System.IO.File.Delete(strSaveTB)
                                                        End If
                                                        Exit Try
                                                    End If
                                                    ' The rounding check result decides between export
                                                    ' and flagging, and gf_TrancateCodeSpace is applied
                                                    ' to dsTemp first.
                                                    blnComputeTransgressX = .gf_RoundingDiffComputation(dsTemp)
                                                    .gf_TrancateCodeSpace(dsTemp)
                                                    If blnComputeTransgressX Then
                                                        ' A one-sheet workbook is exported without a sheet
                                                        ' name and clears the row's Cells(1).Tag. With
                                                        ' several sheets, each export carries its sheet
                                                        ' name, and the Tag ends up holding the last sheet
                                                        ' exported. An empty dsTemp exports nothing.
                                                        If arrTempFileNames.Count = 1 Then
                                                            If dsTemp.Tables(0).Rows.Count > 0 Then ''If there is no error of the worksheet only then do proceed for export of the tb
                                                                .gf_ExecuteExcel(dsTemp, txtExportLocation.Text, strTemp, "", txtPrefix.Text, objCashFlow)
                                                                dgExcel.Rows(i).Cells(1).Tag = ""
                                                                blnExportSuccess = True
                                                            End If
                                                        Else
                                                            If dsTemp.Tables(0).Rows.Count > 0 Then ''If there is no error of the worksheet only then do proceed for export of the tb
                                                                .gf_ExecuteExcel(dsTemp, txtExportLocation.Text, strTemp, arrTempFileNames(TempFileNo), txtPrefix.Text, objCashFlow)
                                                                dgExcel.Rows(i).Cells(1).Tag = arrTempFileNames(TempFileNo)
                                                                blnExportSuccess = True
                                                            End If
                                                        End If
                                                        ' Runs after the export attempt whether or not rows
                                                        ' were exported, and receives objCashFlow as left by
                                                        ' gf_ExecuteExcel and the debit and credit letters.
                                                        .gf_ChangeExcelFormat(objCashFlow, strDr, strCr, 0)
                                                    Else
                                                        ' This flag is raised only while no status message
                                                        ' is set for this workbook. blnLastRow alone is
                                                        ' enough to mark the row as failed.
                                                        If strImportStatusMsg = "" Then
                                                            blnNotLastColumn = True
                                                        End If
                                                        blnLastRow = True
                                                    End If
                                                End With
                                            Else
                                                ' A sheet that could not be read marks the row as
                                                ' failed but does not stop the loop, so the
                                                ' remaining sheets are still tried.
                                                blnFindingTBError = True
                                                blnLastRow = True
                                            End If

                                            If System.IO.File.Exists(strSaveTB) Then
                                                System.IO.File.Delete(strSaveTB)
                                            End If

                                            ' Set only once a sheet finishes without an exception,
                                            ' including sheets that were flagged as failed.
                                            blnImportSuccess = True
                                        Next
                                    Catch ex As Exception
                                        ' blnImportSuccess is reset per row, so only an
                                        ' exception after a sheet of this workbook finished
                                        ' reports TBConvertFail.
                                        If blnImportSuccess Then
                                            dgExcel.Rows(i).Cells("Status").Value = resourcesError.GetString("TBConvertFail")
                                        Else
                                            dgExcel.Rows(i).Cells("Status").Value = resourcesError.GetString("ExcelReadErr")
                                        End If

                                        ' A failed row shows red with zero progress. Excel is shut
                                        ' again because the exception may have come before the
                                        ' first gf_KillExcelProcess call. Later rows are still
                                        ' processed.
                                        dgExcel.Rows(i).Cells("Progress").Value = 0
                                        dgExcel.Rows(i).Cells("Status").Style.BackColor = Color.Red
                                        Application.DoEvents()

                                        clsExtended.gf_KillExcelProcess(xlApp, xlWBM)
                                    End Try


                                    ' Combines the flags into one message, with a NoExport variant
                                    ' when no sheet was exported. For example, one sheet exports
                                    ' and another cannot be read: blnExportSuccess and
                                    ' blnFindingTBError are True, so the message is
                                    ' "TBConvertFail". If the rounding flag were also set,
                                    ' "TBConvertFailRondingDiffFormat" would be chosen instead.
                                    If blnLastRow = True Then
                                        If strImportStatusMsg = "" Then
                                            If blnExportSuccess Then
                                                If blnNotLastColumn = True And blnFindingTBError = True Then
                                                    strImportStatusMsg = resourcesError.GetString("TBConvertFailRondingDiffFormat")
                                                Else
                                                    If blnFindingTBError = True Then
                                                        strImportStatusMsg = resourcesError.GetString("TBConvertFail")
                                                    End If
                                                    If blnNotLastColumn = True Then
                                                        strImportStatusMsg = resourcesError.GetString("TBConvertFailRonding")
                                                    End If
                                                End If
                                            Else
                                                If blnNotLastColumn = True And blnFindingTBError = True Then
                                                    strImportStatusMsg = resourcesError.GetString("TBConvertFailRondingDiffFormatNoExport")
                                                Else
                                                    If blnFindingTBError = True Then
                                                        strImportStatusMsg = resourcesError.GetString("TBConvertFailNoExport")
                                                    End If
                                                    If blnNotLastColumn = True Then
                                                        strImportStatusMsg = resourcesError.GetString("TBConvertFailRondingNoExport")
                                                    End If
                                                End If
                                            End If

                                        Else
                                            If blnExportSuccess Then
                                                If intImportStatus = 1 Then
                                                    strImportStatusMsg = resourcesError.GetString("TBConvertFailNotWIthinTres")
                                                End If
                                            Else
                                                If intImportStatus = 1 Then
                                                    strImportStatusMsg = resourcesError.GetString("TBConvertFailNotWIthinTresNoExport")
                                                End If
                                            End If
                                        End If

                                        ' The row turns red with zero progress even if no message
                                        ' was chosen.
                                        dgExcel.Rows(i).Cells("Status").Value = strImportStatusMsg
                                        dgExcel.Rows(i).Cells("Progress").Value = 0
                                        dgExcel.Rows(i).Cells("Status").Style.BackColor = Color.Red
                                        Application.DoEvents()
                                    Else
                                        ' The inner Catch overwrites "Processing...", so only rows
                                        ' that ran without an exception reach the audit insert.
                                        ' Its result decides between red "Error" and green
                                        ' "Completed" at 100.
                                        If dgExcel.Rows(i).Cells("Status").Value = "Processing..." Then
                                            Dim blnTest As Boolean
                                            blnTest = clsExtended.gf_AuditTrialInsert(Name, txtImportLocation.Text & "\" & dgExcel.Rows(i).Cells(0).Value, txtExportLocation.Text, "", "", "", "", "", "", "", "", "", "", "Process", False)
                                            If blnTest = False Then
                                                dgExcel.Rows(i).Cells("Status").Value = "Error"
                                                dgExcel.Rows(i).Cells("Progress").Value = 0
                                                dgExcel.Rows(i).Cells("Status").Style.BackColor = Color.Red
                                                Application.DoEvents()
                                            Else
                                                dgExcel.Rows(i).Cells("Status").Value = "Completed"
                                                dgExcel.Rows(i).Cells("Progress").Value = 100
                                                dgExcel.Rows(i).Cells("Status").Style.BackColor = Color.LimeGreen
                                                Application.DoEvents()
                                            End If
                                        End If
                                    End If

                                    ' Removes the temporary file left behind when Exit Try or an
                                    ' exception skipped the per-sheet deletion.
                                    If System.IO.File.Exists(strSaveTB) Then
                                        System.IO.File.Delete(strSaveTB)
                                    End If
                                Else
                                    dgExcel.Rows(i).Cells(1).ErrorText = "Please Select the Export Location."
                                End If
                            End If
                        Next
                    End If
                End If
                ' After all rows, the form is brought forward and waits a second before it is
                ' enabled again.
                Application.DoEvents()
                Me.BringToFront()
                Me.Activate()
                Thread.Sleep(1000)
                Me.Enabled = True
                Me.BringToFront()
                Me.Refresh()

            Catch ex As Exception
                ' A pending thread abort on this thread is cancelled so the handler can restore
                ' the form. This handler does not pass the exception to gf_ErrorHandler.
                If (Thread.CurrentThread.ThreadState And Threading.ThreadState.AbortRequested) <> 0 Then
                    Thread.ResetAbort()
                End If
                Thread.Sleep(1000)
                AnimatedSplashFrom.LoadingCircle1.Active = False
                Me.Enabled = True
                Me.BringToFront()
                Me.Refresh()
            Finally
                Cursor = Cursors.Default
                Application.DoEvents()
                AnimatedSplashFrom.LoadingCircle1.Active = False
                Me.Enabled = True
                Me.BringToFront()
                Me.Refresh()
            End Try
        End If
    End Sub

#End Region

#Region " Browse"
    ''' <summary>
    ''' The dialog starts at the current import folder when it exists. A non-empty choice also fills
    ''' the export box while "same as import" is ticked, because that box is disabled then.
    ''' </summary>
    Private Sub btnBrowseImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowseImport.Click
        ErrorProvider.Clear()
        FolderBrowserDialog.RootFolder = Environment.SpecialFolder.Desktop
        If clsExtended.IsDBStrNull(txtImportLocation.Text) <> "" Then
            If System.IO.Directory.Exists(txtImportLocation.Text) Then
                FolderBrowserDialog.SelectedPath = txtImportLocation.Text
            End If
        End If
        If FolderBrowserDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK AndAlso FolderBrowserDialog.SelectedPath > "" Then
            txtImportLocation.Text = FolderBrowserDialog.SelectedPath
            If chkSameAsImport.Checked = True Then
                txtExportLocation.Text = FolderBrowserDialog.SelectedPath
            End If
        End If
    End Sub

    ''' <summary>
    ''' FolderBrowserDialog1 is also used by the grid's folder cell, so the last folder chosen in
    ''' either place is kept in the dialog.
    ''' </summary>
    Private Sub btnBrowseExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowseExport.Click
        ErrorProvider.Clear()
        FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.Desktop
        If clsExtended.IsDBStrNull(txtExportLocation.Text) <> "" Then
            If System.IO.Directory.Exists(txtExportLocation.Text) Then
                FolderBrowserDialog1.SelectedPath = txtExportLocation.Text
            End If
        End If
        If FolderBrowserDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK AndAlso FolderBrowserDialog1.SelectedPath > "" Then
            txtExportLocation.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

#End Region

#Region " Change of text"

    ''' <summary>
    ''' And binds tighter than Or, so the test reads as code &lt; 65, or 91–96, or code &gt; 122:
    ''' anything that is not an ASCII letter. Space (32) and backspace (8) still get through. For
    ''' example, "1" (49) is blocked and "b" (98) is allowed.
    ''' </summary>
    Private Sub ColumnKey_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAccCode.KeyPress, txtCr.KeyPress, txtDesc.KeyPress, txtDr.KeyPress
        ErrorProvider.Clear()
        If Asc(e.KeyChar) < 65 Or Asc(e.KeyChar) > 90 And Asc(e.KeyChar) < 97 Or Asc(e.KeyChar) > 122 Then
            If Not (Asc(e.KeyChar) = 32) Then
                e.Handled = True
            End If
            If Asc(e.KeyChar) = 8 Then
                e.Handled = False
            End If
        End If
    End Sub

#End Region

#Region "Import Control"

    ''' <summary>
    ''' Rebuilds the workbook list from the import folder after a permission check and validation in
    ''' "Import" mode. Cells(0) shows the file name, its Tag keeps the full path for Process, and
    ''' Cells(1) starts with the export folder.
    ''' </summary>
    Private Sub BtnImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnImport.Click
        Try
            ErrorProvider.Clear()
            If pclsTARFormatTB.gf_ValidateBatchProcessUserSecurities("MultiIncomeExp") Then
                If pclsTARFormatTB.gf_Validate(ErrorProvider, txtImportLocation, cboBatch, txtExportLocation, txtAccCode, txtDesc, txtDr, txtCr, txtPrefix, "Import") Then
                    dgExcel.Rows.Clear()
                    dgResult.Rows.Clear()

                    Dim strFileName As String = ""

                    Dim di As New IO.DirectoryInfo(txtImportLocation.Text)
                    ' A three-letter extension pattern such as "*.xls" also matches longer
                    ' extensions like .xlsx. The exact Extension comparison keeps .xlsx files from
                    ' being listed twice.
                    Dim aryFi As IO.FileInfo() = di.GetFiles("*.xls")
                    Dim fi As IO.FileInfo
                    For Each fi In aryFi
                        If String.Equals(fi.Extension, ".xls", StringComparison.OrdinalIgnoreCase) Then
                            With dgExcel
                                .Rows.Add()
                                .Rows(dgExcel.RowCount - 1).Cells(0).Value = fi.Name
                                .Rows(dgExcel.RowCount - 1).Cells(0).Tag = fi.FullName
                                .Rows(dgExcel.RowCount - 1).Cells(1).Value = txtExportLocation.Text
                            End With
                        End If
                    Next

                    Dim aryFi1 As IO.FileInfo() = di.GetFiles("*.xlsx")
                    Dim fi1 As IO.FileInfo
                    For Each fi1 In aryFi1
                        With dgExcel
                            .Rows.Add()
                            .Rows(dgExcel.RowCount - 1).Cells(0).Value = fi1.Name
                            .Rows(dgExcel.RowCount - 1).Cells(0).Tag = fi1.FullName
                            .Rows(dgExcel.RowCount - 1).Cells(1).Value = txtExportLocation.Text
                        End With
                    Next
                    ' Unticking raises chkSelect_CheckedChanged only if the box was ticked, and
                    ' that handler then clears the Select cell on every new row.
                    chkSelect.Checked = False
                End If
            End If
        Catch ex As Exception
            ' Any failure while listing files ends up here. Only the last Excel process without
            ' a main window returned by GetProcessesByName is ended.
            gclsError.gf_ErrorHandler(ex, True)
            Dim iExcelProcessID As Integer = 0
            For Each pobjProcess As Process In System.Diagnostics.Process.GetProcessesByName("Excel")
                If pobjProcess.MainWindowHandle = IntPtr.Zero Then
                    iExcelProcessID = pobjProcess.Id
                End If
            Next
            If iExcelProcessID > 0 Then
                Dim MyProcess As Process = Process.GetProcessById(iExcelProcessID)
                MyProcess.Kill()
            End If
        End Try
    End Sub

#End Region

#Region " Grid control "
    ''' <summary>
    ''' Header clicks come with row index -1 and are ignored. After a click the current cell is the
    ''' clicked cell, so the chosen folder is written to that row.
    ''' </summary>
    Private Sub dgExcel_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgExcel.CellClick
        Dim iColumnIndex As Integer
        If e.RowIndex = -1 Then Exit Sub
        iColumnIndex = e.ColumnIndex
        ' Column 1 holds the per-row export folder.
        If iColumnIndex = 1 Then
            If FolderBrowserDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK AndAlso FolderBrowserDialog1.SelectedPath > "" Then
                dgExcel.CurrentCell.Value = FolderBrowserDialog1.SelectedPath
            End If
        End If
    End Sub

#End Region

#Region "Code supporting change of Database"

    ''' <summary>
    ''' Hides the CompanyID and RowNo columns in the batch lookup grid each time it is bound.
    ''' </summary>
    Private Sub cboBatch_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBatch.DataCompleteBinding
        With cboBatch.frmLookUpDGV.dgvLookUp
            .Columns("CompanyID").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Nothing happens if the name is empty or unchanged since the last accepted batch. With no
    ''' unsaved edits the new batch is accepted at once. With edits, a prompt appears when a batch
    ''' was already loaded or the new name exists. The combo is briefly set back to the old name, so
    ''' Yes saves under it. If validation fails or the answer is Cancel, the old name stays. No
    ''' discards the edits and continues. When validation passes but the save fails, blnCancel stays
    ''' False and the combo keeps the old name.
    ''' </summary>
    Private Sub cboBatch_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBatch.Validated
        If cboBatch.Text = "" Then Exit Sub
        If cboBatch.Text = sBatchName Then
            Exit Sub
        End If
        Try
            Dim ds As DataSet
            Dim blnErrorMessage As Boolean
            Dim blnCancel As Boolean
            Dim strText As String = ""
            With pclsTARFormatTB
                ds = .gf_RetrieveRecord(cboBatch)
                If mblnDirty = clsData.Modified.Clean Then
                    blnCancel = True
                Else
                    If Not sBatchName = "" Then
                        blnErrorMessage = True
                    ElseIf ds.Tables(0).Rows.Count > 0 Then
                        blnErrorMessage = True
                    Else
                        blnErrorMessage = False
                    End If
                    If blnErrorMessage Then
                        strText = cboBatch.Text
                        cboBatch.Text = sBatchName
                        lngMessage = clsData.gf_NavigateRecord(mblnDirty)
                        If lngMessage = MsgBoxResult.Yes Then
                            If .gf_Validate(ErrorProvider, txtImportLocation, cboBatch, txtExportLocation, txtAccCode, txtDesc, txtDr, txtCr, txtPrefix, "Save") Then
                                If .gf_SaveRecord(dgExcel, cboBatch, txtImportLocation, txtExportLocation, txtStartRow, txtAccCode, txtDesc, txtDr, txtCr, txtPrefix, False, Me.Name) Then
                                    cboBatch.Text = strText
                                    blnCancel = True
                                End If
                            Else
                                cboBatch.Text = sBatchName
                                blnCancel = False
                            End If
                        ElseIf lngMessage = MsgBoxResult.No Then
                            cboBatch.Text = strText
                            blnCancel = True
                        ElseIf lngMessage = MsgBoxResult.Cancel Then
                            cboBatch.Text = sBatchName
                            blnCancel = False
                        End If
                    End If


                End If
                ' blnCancel True means the new batch is accepted. An existing record refills every
                ' field, and Clean is set after the fills because they raise Form_Textchanged. The
                ' grid is emptied because its rows belong to the previous settings. A name with no
                ' record leaves the fields as they are and marks the form Dirty.
                If blnCancel Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        Dim dt As DataTable = ds.Tables(0)
                        If dt.Rows.Count > 0 Then
                            txtImportLocation.Text = ""
                            txtExportLocation.Text = ""
                            ' The integer 0 is converted implicitly to the text "0".
                            txtStartRow.Text = 0
                            txtAccCode.Text = ""
                            txtDesc.Text = ""
                            txtDr.Text = ""
                            txtCr.Text = ""
                            txtPrefix.Text = "TB"

                            txtImportLocation.Text = dt.Rows(0).Item("DefaultDirectory")
                            txtExportLocation.Text = dt.Rows(0).Item("ToDirectory")
                            txtStartRow.Text = dt.Rows(0).Item("StartRow")
                            txtAccCode.Text = dt.Rows(0).Item("AccountCode")
                            txtDesc.Text = dt.Rows(0).Item("Description")
                            txtDr.Text = dt.Rows(0).Item("Debit")
                            txtCr.Text = dt.Rows(0).Item("Credit")
                            txtPrefix.Text = dt.Rows(0).Item("Prefix")
                            mblnDirty = clsData.Modified.Clean
                            dgExcel.Rows.Clear()
                        End If
                        dt = Nothing
                    Else
                        If Not cboBatch.Text.Trim = sBatchName Then
                            mblnDirty = clsData.Modified.Dirty
                        End If
                    End If
                    ' The checkbox is synced with whether the two folders match. Ticking it copies
                    ' the import folder and locks the export controls.
                    If txtExportLocation.Text.Trim = txtImportLocation.Text.Trim Then
                        chkSameAsImport.Checked = True
                    Else
                        chkSameAsImport.Checked = False
                    End If

                Else
                    ' The new name was not accepted, and any non-empty name leaves the form marked
                    ' as edited.
                    If cboBatch.Text <> "" Then
                        mblnDirty = clsData.Modified.Dirty
                    End If
                End If
                ' Runs on every path without an exception, even after the combo was reverted, so
                ' it always equals the text left in the combo.
                sBatchName = cboBatch.Text
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Any edit clears error marks and sets Dirty while at least one field has text. Clearing
    ''' fields never sets Clean, so callers that clear the form set Clean themselves.
    ''' </summary>
    Private Sub Form_Textchanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrefix.TextChanged, txtCr.TextChanged, txtDesc.TextChanged, txtStartRow.TextChanged, txtDr.TextChanged, txtAccCode.TextChanged, txtImportLocation.TextChanged, txtExportLocation.TextChanged
        ErrorProvider.Clear()
        If txtImportLocation.Text <> "" Or txtExportLocation.Text <> "" Or txtStartRow.Text <> "" Or txtAccCode.Text <> "" Or txtDesc.Text <> "" Or txtDr.Text <> "" Or txtCr.Text <> "" Or txtPrefix.Text <> "" Then
            mblnDirty = clsData.Modified.Dirty
        End If
    End Sub
#End Region

#Region " Grid Control"
    ''' <summary>
    ''' Writes True or False to the Select cell of every row. An empty grid is left unchanged.
    ''' </summary>
    Private Sub chkSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelect.CheckedChanged
        ErrorProvider.Clear()
        Dim i As Integer
        With dgExcel
            If chkSelect.Checked = True Then
                If .Rows.Count > 0 Then
                    For i = 0 To .Rows.Count - 1 Step 1
                        .Rows(i).Cells("Select").Value = True
                    Next
                End If
            Else
                If .Rows.Count > 0 Then
                    For i = 0 To .Rows.Count - 1 Step 1
                        .Rows(i).Cells("Select").Value = False
                    Next
                End If
            End If
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Setting cboBatch.Text here does not touch sBatchName; Save and New empties it separately.
    ''' </summary>
    Private Sub clearForm()
        cboBatch.Text = ""
        txtImportLocation.Text = ""
        txtExportLocation.Text = ""
        txtStartRow.Text = ""
        txtAccCode.Text = ""
        txtDesc.Text = ""
        txtDr.Text = ""
        txtCr.Text = ""
        txtPrefix.Text = "TB"
        chkSameAsImport.Checked = True
    End Sub

    ''' <summary>
    ''' Ticking copies a non-empty import folder into the export box and locks the export box and
    ''' its browse button. Unticking unlocks them but keeps the current text.
    ''' </summary>
    Private Sub chkSameAsImport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSameAsImport.CheckedChanged
        If chkSameAsImport.Checked = True Then
            If txtImportLocation.Text <> "" Then
                txtExportLocation.Text = txtImportLocation.Text
            End If
            txtExportLocation.Enabled = False
            btnBrowseExport.Enabled = False
        Else
            txtExportLocation.Enabled = True
            btnBrowseExport.Enabled = True
        End If
    End Sub

End Class
