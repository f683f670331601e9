' Moves asset-item and CA-item movement figures between an Excel workbook and the transaction
' tables for one fiscal period. On import, gf_ImportARCAEntry opens the workbook through Excel
' automation just to find the AR_Item_Entry sheet, find its last row and drop an old error sheet.
' It then reads the cells through gf_ExcelConnection and runs them through header, cell,
' master-data, movement and carry-forward checks before saving everything in one database
' transaction. Valid rows are merged into two DataTables, one keyed by asset item and one by CA
' item, which the later steps read and rewrite in place, so those steps must run in the order
' gf_ImportARCAEntry calls them. On export, gf_ExportTemplate either copies a blank template or
' fills dtExportMain from a stored procedure, renders it through a report and renames the sheet to
' the name the import searches for.
Option Explicit On

Imports FMergerReport
Imports System.IO
Imports Microsoft.Office.Interop


''' <summary>
''' Inherits clsData but leaves its overridable members empty. The working entry points are the
''' overloads and the public import and export functions, which a form calls with its own controls
''' passed ByRef so this class can read their values and set error markers on them.
''' </summary>
Public Class clsTARAutomationAREntry
    Inherits clsData

    ''' <summary>
    ''' Table type name handed to gf_BuildDatatable, so the error log gets the layout that
    ''' ps_ImportExcelValidation fills and gf_ExportErrorWorkSheet writes back into the workbook.
    ''' </summary>
    Dim strDataTableTypeError As String = "Error"
    ''' <summary>
    ''' Name of the worksheet that a failed import adds to the source workbook. gf_DeleteErrorWs
    ''' removes an earlier copy at the start of each import, so errors from a previous attempt do
    ''' not stay beside new ones.
    ''' </summary>
    Dim strErrorWsNme As String = "ErrorList"
    ''' <summary>
    ''' Sheet the import searches for, compared without regard to case, and also the name
    ''' gf_ChangeWorksheetName gives the exported report sheet. Because both sides use this one
    ''' value, an exported file can be filled in and imported back; changing it changes both.
    ''' </summary>
    Dim strAREntryWsName As String = "AR_Item_Entry"

    ''' <summary>
    ''' Shared Excel helper: error-log layout, last-row search, error-sheet delete and write, the
    ''' cell read, per-cell error logging and pane freezing all go through this instance.
    ''' </summary>
    Dim pclsTARAutomationARItem As New clsTARAutomationARItem
    ''' <summary>
    ''' Used on save, where its gf_DeleteRecord runs on an existing CA entry before that entry's
    ''' update procedure is called.
    ''' </summary>
    Dim pclsTrxARCAEntry As New clsTrxARCAEntry
    ''' <summary>
    ''' Used on save to run gf_DeleteRecord on an existing asset entry before its update, and in
    ''' gf_ValidatedAREntryEntry to fill the number boxes and carry-forward figure used by the
    ''' threshold check.
    ''' </summary>
    Dim pclsTrxAREntry As New clsTrxAREntry

    ''' <summary>
    ''' Export data set handed to the report in gf_ExportTemplate. Its one table, dtExportMain, is a
    ''' field so it lives across exports; gf_ClearDatatable and gf_InitializeExportDataTable rebuild
    ''' and refill it before each report run.
    ''' </summary>
    Dim lDSExport As DataSet = New DataSet("DsExport")
    Dim dtExportMain As DataTable = lDSExport.Tables.Add("dtExportMain")
    Dim gclsError As New clsError

#Region "Common Method"

    ''' <summary>
    ''' These clsData overrides have empty bodies, so each returns its type's default, False or
    ''' Nothing; the Overloads versions below take the form's controls and hold the logic the form
    ''' uses.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean
    End Function

    Public Overrides Function gf_IntializeForm() As Boolean
    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
    End Function

    Public Overrides Function gf_Validate() As Boolean
    End Function

#End Region

#Region "Form Method"

    ''' <summary>
    ''' Passes the year box, period lookup and period label straight to
    ''' clsARExtended.gs_ARTranxInitializePeriod, which sets up the period controls. Any exception
    ''' is reported through gclsError and does not reach the form.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef txtYear As DrateTix.FMerge_TextBox, ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef lblPeriod As Label) As Boolean
        Try
            Call clsARExtended.gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Checks the form before an import or export and stops at the first failure, so the user sees
    ''' one error marker at a time. blnImport decides which checks run; the period check applies in
    ''' both modes whenever the transaction year type is not YEAR.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef txtDefaultLoc As DrateTix.FMerge_TextBox, ByRef blnImport As Boolean, ByRef chkDefaultName As CheckBox, ByRef txtFileName As DrateTix.FMerge_TextBox, ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef chkIncludeData As Windows.Forms.CheckBox, ByRef chkARCAOnly As Windows.Forms.CheckBox) As Boolean

        Try
            'Initialize the parameter
            gf_Validate = True

            'Check Location
            ErrorProvider.Clear()

            ' Markers left by the previous attempt are cleared before checking. A location that is
            ' blank or only spaces fails before any other check, because both import and export
            ' need it.
            If txtDefaultLoc.Text.Trim = "" Then
                ErrorProvider.SetError(txtDefaultLoc, clsError.resourcesError.GetString("LocationBlank"))
                Return False
            End If

            'Only check the rest if import function
            If blnImport = False Then
                ' These two checks run when blnImport is False: an AR profile must exist, and a
                ' file name must be typed unless the default-name box is ticked. The profile
                ' failure is also shown on txtFileName, since the location marker is already taken
                ' by the first check.
                If clsExtended.gf_DetermineIsARProfileExists = False Then
                    ErrorProvider.SetError(txtFileName, clsError.resourcesError.GetString("NoARProfile"))
                    Return False
                End If

                '-----------Checking for File Name-----------
                If chkDefaultName.Checked = False And txtFileName.Text.Trim = "" Then
                    ErrorProvider.SetError(txtFileName, clsError.resourcesError.GetString("ErrFileName"))
                    Return False
                End If
            End If


            ' Under a YEAR transaction type no period needs choosing, so an empty period lookup is
            ' accepted; in any other mode a blank period fails.
            If gTransactionYearType <> "YEAR" Then
                'Check Period
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    Return False
                End If
            End If

            'Only check the rest if export function
            If blnImport = False Then
                'check only 1
                If chkIncludeData.Checked = True And chkARCAOnly.Checked = True Then
                    ' With blnImport False, ticking both include-data and CA-only is rejected and
                    ' each box gets the same marker. gf_ExportTemplate sends the export through
                    ' the report route when either box is ticked.
                    ErrorProvider.SetError(chkIncludeData, clsError.resourcesError.GetString("ErrIncludeAllIncludeARCA"))
                    ErrorProvider.SetError(chkARCAOnly, clsError.resourcesError.GetString("ErrIncludeAllIncludeARCA"))
                    Return False
                End If
            End If

        Catch ex As Exception
            ' An exception counts as a failed check, so the caller does not go on with input that
            ' was only partly checked.
            gf_Validate = False
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

#End Region

#Region "AR CA Entry Import"

    ''' <summary>
    ''' Runs the whole import for the selected period and returns True only when the data reached
    ''' the commit. Most failing steps show a message, reset the progress bar to 0 and return False,
    ''' and those after the transaction starts also roll it back. Order matters here: column
    ''' renaming must precede the cell checks, the cell checks must pass before amounts are rounded
    ''' into the working tables, and the prior-period subtraction must come before the
    ''' negative-movement check.
    ''' </summary>
    Public Function gf_ImportARCAEntry(ByRef txtDefaultLoc As DrateTix.FMerge_TextBox, ByRef ErrorProvider As ErrorProvider, ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef chkAllowReimport As Windows.Forms.CheckBox, ByRef ProgressBar As ProgressBar, ByRef sFormName As String) As Boolean
        Dim strFiscalMonth As String
        Dim blnImport, blnInvalid As Boolean
        Dim intLastRow As Integer
        Dim tblEntry_Excel, tblCAEntry_Excel As DataTable
        Dim ltblErrorLog As DataTable

        Dim lDS As DataSet
        Dim objExcel As Excel.Application
        Dim objWorkBook As Excel.Workbook
        Dim objWorkSheet As Excel.Worksheet
        Dim strExcelFileName As String
        Dim DR() As DataRow
        Try
            'INitialize Parameter
            gf_ImportARCAEntry = True
            blnInvalid = True
            lDS = New DataSet

            ' Stays False unless a sheet named AR_Item_Entry is found in the workbook; it is
            ' reused as the found flag for the sheet search.
            blnImport = False

            ltblErrorLog = New DataTable
            tblEntry_Excel = New DataTable
            tblCAEntry_Excel = New DataTable


            ' The FiscalMonth value of the selected period, kept as text. The later checks compare
            ' it with "1" to detect the first period of the year, where historical adjustments are
            ' allowed and no earlier amounts are subtracted.
            strFiscalMonth = cboPeriod.Text("FiscalMonth")

            ' On import the location box holds the full workbook path, unlike export, where it
            ' holds a folder to which the file name is appended.
            strExcelFileName = txtDefaultLoc.Text.Trim

            ' The progress steps add up to 90 (5, 5, 15, 15, 2, 2, 11, 10, 15 and 10) before the
            ' commit sets the bar to 100.
            ProgressBar.Maximum = 100
            ProgressBar.Value = 0

            'Delete the existing Datatable and create again
            ltblErrorLog.Rows.Clear()
            ltblErrorLog.Columns.Clear()
            ' The error log is built fresh so its columns match the layout gf_BuildDatatable gives
            ' for the "Error" type; the same table is cleared and reused by each later logging
            ' step.
            Call pclsTARAutomationARItem.gf_BuildDatatable(ltblErrorLog, strDataTableTypeError)

            'Build the data structure for save
            Call gf_BuildImportDataTable(tblEntry_Excel, tblCAEntry_Excel)

            'Open Excel
            objExcel = New Excel.ApplicationClass
            ' Alerts off and remote requests ignored keep the hidden Excel instance from prompting
            ' the user or answering requests from other applications while it inspects the file.
            objExcel.DisplayAlerts = False
            objExcel.IgnoreRemoteRequests = True

            objWorkBook = objExcel.Workbooks.Open(strExcelFileName)

            ' Sheet names are compared lowercased, so "ar_item_entry" also matches. On a match the
            ' loop exits, leaving objWorkSheet on that sheet for gf_FindLastRow.
            For Each objWorkSheet In objWorkBook.Worksheets
                If objWorkSheet.Name.ToLower = strAREntryWsName.ToLower Then
                    blnImport = True
                    Exit For
                End If
            Next

            ' Without the expected sheet, the Excel process is killed and the import stops before
            ' anything is read or logged.
            If blnImport = False Then
                gclsError.gf_ErrorHandler("InvalidIncorrectFile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                clsExtended.gf_KillExcelProcess(objExcel, objWorkBook)
                gf_ImportARCAEntry = False
                Exit Function
            End If

            ' Last used row of the sheet. The same value bounds the range read through
            ' gf_ExcelConnection, and 0 means the sheet holds no data.
            intLastRow = pclsTARAutomationARItem.gf_FindLastRow(objExcel, objWorkBook, objWorkSheet, strAREntryWsName)

            If intLastRow = 0 Then
                gclsError.gf_ErrorHandler("NoData", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                gf_ImportARCAEntry = False
                clsExtended.gf_KillExcelProcess(objExcel, objWorkBook)
                Exit Function
            End If

            ' An ErrorList sheet left by an earlier failed import is removed here, while Excel
            ' still has the workbook open, so any new error sheet written later starts from a
            ' clean workbook.
            pclsTARAutomationARItem.gf_DeleteErrorWs(objExcel, objWorkBook, objWorkSheet, strExcelFileName, strErrorWsNme)

            ' Excel is shut down and the reference cleared at this point, so from here the
            ' workbook is read through gf_ExcelConnection and the Catch block only kills Excel for
            ' failures that happen before this line.
            clsExtended.gf_KillExcelProcess(objExcel, objWorkBook)
            objExcel = Nothing
            ProgressBar.Increment(5)
            ' DoEvents lets the form repaint the progress bar during this long run on the UI
            ' thread; the same call follows each later increment.
            Application.DoEvents()

            'Read Data From Excel
            If pclsTARAutomationARItem.gf_ExcelConnection(strExcelFileName, strAREntryWsName & "$", lDS, intLastRow, "V") = True Then
                'Component the Excel with Profile
                If Not gf_ValidateExcelColumnName(lDS) Then
                    ' A header mismatch means the sheet does not have this template's layout. One
                    ' message is shown and no error sheet is written, since the cell positions
                    ' cannot be trusted.
                    gclsError.gf_ErrorHandler("InvalidIncorrectFile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                    ProgressBar.Value = 0
                    gf_ImportARCAEntry = False
                    Exit Function
                End If

                ProgressBar.Increment(5)
                Application.DoEvents()

                'Show message if not all fill up for Selected or not datatype 
                'Validate Excel for CA Item
                If Not pf_ImportARCAEntryExcelValidation(lDS, strFiscalMonth, ltblErrorLog) Then
                    ' Each cell failure was logged with its row and column letter. The log is
                    ' written back as the ErrorList sheet of the source workbook, and the message
                    ' tells the user to look there.
                    pclsTARAutomationARItem.gf_ExportErrorWorkSheet(strExcelFileName, ltblErrorLog, strAREntryWsName, strErrorWsNme, False)
                    gclsError.gf_ErrorHandler(String.Concat("Import failed. One or more cells contain error." & vbCrLf & vbCrLf & "(Note: Please refer to """, strErrorWsNme, """ worksheet for list of cells with errors.)"), MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    ProgressBar.Value = 0
                    gf_ImportARCAEntry = False
                    Exit Function
                End If

                ProgressBar.Increment(15)
                Application.DoEvents()

                'Validate based on master and based on Available Criteria
                ltblErrorLog.Rows.Clear() 'Clear the Datatable First
                ' Because the log was emptied just before, an ErrorList sheet written on this
                ' failure holds only the master-data errors. On success the two working tables
                ' hold one row per asset item and per CA item, with amounts merged across sheet
                ' rows.
                If Not gf_ValidatedImportARCAEntryExcel(lDS, ltblErrorLog, strFiscalMonth, tblEntry_Excel, tblCAEntry_Excel, strAREntryWsName) Then
                    pclsTARAutomationARItem.gf_ExportErrorWorkSheet(strExcelFileName, ltblErrorLog, strAREntryWsName, strErrorWsNme, False)
                    gclsError.gf_ErrorHandler(String.Concat("Import failed. One or more cells contain error." & vbCrLf & vbCrLf & "(Note: Please refer to """, strErrorWsNme, """ worksheet for list of cells with errors.)"), MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    ProgressBar.Value = 0
                    gf_ImportARCAEntry = False
                    Exit Function
                End If

                ProgressBar.Increment(15)
                Application.DoEvents()

                ' Guards the case where every check passed yet neither working table received a
                ' row; nothing is saved and the user is told there are no new records.
                If tblEntry_Excel.Rows.Count = 0 And tblCAEntry_Excel.Rows.Count = 0 Then
                    ProgressBar.Value = 0
                    gclsError.gf_ErrorHandler("NoNewRecordImport", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                    gf_ImportARCAEntry = False
                    Exit Function
                End If

                ProgressBar.Increment(2)
                Application.DoEvents()

                'If the user has included the ticks on the Overwrite existing records checkbox and the detail already exists and already have the records in the DB, then it is alright to continnue import
                'If the user hasn't tick the box, then the system need to check if the data have already existed before continuing the import
                'so that there will not be any overwrites. Those that has already exists will not be imported

                If Not chkAllowReimport.Checked Then
                    ' A non-empty entry code means gs_ValidatedCAEntry found an entry for this CA
                    ' item already saved in the same year and period. Without the overwrite box, a
                    ' single such row aborts the whole import, not just that item, so a partly new
                    ' file is refused as a whole.
                    DR = tblCAEntry_Excel.Select("Fin_AR_CAEntry_Code <> ''")
                    If DR.Length > 0 Then
                        gclsError.gf_ErrorHandler(String.Concat("Transaction exists. No data was imported. " & Chr(13) & Chr(10), "Please tick ""Overwrite existing records"" to replace existing record " & Chr(13) & Chr(10), "(Please take note that each CA Item is only allowed " & Chr(13) & Chr(10), "to have one transactions per period)"), MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                        ProgressBar.Value = 0
                        gf_ImportARCAEntry = False
                        Exit Function
                    End If

                    ' Same rule for asset entries, using the codes filled by gs_ValidatedAREntry;
                    ' new items carry "" and so fall outside this filter.
                    DR = tblEntry_Excel.Select("Fin_AR_Entry_Code <> ''")
                    If DR.Length > 0 Then
                        gclsError.gf_ErrorHandler(String.Concat("Transaction exists. No data was imported. " & Chr(13) & Chr(10), "Please tick ""Overwrite existing records"" to replace existing record " & Chr(13) & Chr(10), "(Please take note that each Asset Item is only allowed " & Chr(13) & Chr(10), "to have one transactions per period)"), MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                        ProgressBar.Value = 0
                        gf_ImportARCAEntry = False
                        Exit Function
                    End If
                End If

                ProgressBar.Increment(2)
                Application.DoEvents()

                'RestMovAmt minus current entry
                Call gf_RetrievePrevPeriodImportAmtMinusCurrentARCAEntryExcel(strFiscalMonth, tblEntry_Excel, tblCAEntry_Excel)

                ProgressBar.Increment(11)
                Application.DoEvents()

                'Validation on Movement For RestMov < 0
                ltblErrorLog.Rows.Clear() 'Clear the Datatable First
                ' Runs after the prior-period subtraction because only then can an addition turn
                ' negative. A negative value means the sheet's year-to-date figure is below what
                ' earlier periods already hold for that item.
                If Not gf_ValidatedAddMovAmt(strFiscalMonth, tblEntry_Excel, tblCAEntry_Excel, lDS, ltblErrorLog) Then
                    pclsTARAutomationARItem.gf_ExportErrorWorkSheet(strExcelFileName, ltblErrorLog, strAREntryWsName, strErrorWsNme, False)
                    gclsError.gf_ErrorHandler(String.Concat("Import failed. One or more cells contain error." & vbCrLf & vbCrLf & "(Note: Please refer to """, strErrorWsNme, """ worksheet for list of cells with errors.)"), MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    ProgressBar.Value = 0
                    gf_ImportARCAEntry = False
                    Exit Function
                End If

                ProgressBar.Increment(10)
                Application.DoEvents()
                ' Threshold check for items whose master restricts carry forward. It shows its own
                ' message naming the item, so no error sheet is written for this failure.
                If Not gf_ValidatedAREntryEntry(strFiscalMonth, tblEntry_Excel) Then
                    ProgressBar.Value = 0
                    gf_ImportARCAEntry = False
                    Exit Function
                End If

                ProgressBar.Increment(15)
                Application.DoEvents()

                ' From here each failure branch rolls the transaction back before returning, and
                ' the final commit is reached only after both saves succeed.
                Call clsConnection.gf_BeginTrans()

                ' One audit record for the imported file as a whole, separate from the per-entry
                ' audit records the save methods write for each item.
                If clsExtended.gf_AuditTrialInsert(sFormName, strExcelFileName, "", "", "", "", "", "", "", "", "", "", "", "Import", True) = False Then
                    gclsError.gf_ErrorHandler("Import failed.", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    ProgressBar.Value = 0
                    clsConnection.gf_RollbackTrans()
                    gf_ImportARCAEntry = False
                    Exit Function
                End If

                ' Asset entries are saved before CA entries; a failure in either rolls back both,
                ' because they share this transaction.
                If gf_SaveAREntry(tblEntry_Excel, strFiscalMonth) = False Then
                    ProgressBar.Value = 0
                    clsConnection.gf_RollbackTrans()
                    gf_ImportARCAEntry = False
                    Exit Function
                End If
                ProgressBar.Increment(10)
                Application.DoEvents()

                If gf_SaveCAEntry(tblCAEntry_Excel, strFiscalMonth) = False Then
                    ProgressBar.Value = 0
                    clsConnection.gf_RollbackTrans()
                    gf_ImportARCAEntry = False
                    Exit Function
                End If

                ' Committing after the CA save makes both tables' entries and all their audit
                ' records land together.
                clsConnection.gf_CommitTrans()
                ProgressBar.Value = 100
                Application.DoEvents()

            Else
                ' A failed read through gf_ExcelConnection returns False without a message from
                ' this method.
                gf_ImportARCAEntry = False
                Exit Function
            End If
        Catch ex As Exception
            ' objExcel is Nothing once the workbook was closed after the pre-checks, so Excel is
            ' killed here just for failures before that point.
            If Not objExcel Is Nothing Then
                clsExtended.gf_KillExcelProcess(objExcel, objWorkBook)
            End If
            gclsError.gf_ErrorHandler(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, True)
            gf_ImportARCAEntry = False
        End Try
    End Function

    ''' <summary>
    ''' Defines the two working tables filled by gf_ValidatedImportARCAEntryExcel and read by the
    ''' save methods. The entry code columns hold "" for items with no entry yet in the period,
    ''' which the reimport check and the save methods use to tell insert from update. The asset
    ''' table keeps a qualifying accumulated-depreciation impairment column even though the sheet
    ''' has none, so all four detail rows can be saved.
    ''' </summary>
    Private Sub gf_BuildImportDataTable(ByRef dtblAREntry As DataTable, ByRef dtblCAEntry As DataTable)
        With dtblAREntry
            .Columns.Add("Fin_AR_Entry_Code", GetType(String))
            .Columns.Add("Fin_AR_Item_Code", GetType(String))
            .Columns.Add("ARItemCode", GetType(String)) 'For Excel Purposes
            .Columns.Add("ARItem", GetType(String)) 'For Excel Purposes
            ' Financing type from the asset master, kept on the row so gf_ValidatedAREntryEntry
            ' can pass it to the balance routines.
            .Columns.Add("TypeOfFinancingCode", GetType(String))
            .Columns.Add("CSRQualiHistoricalAdjustment", GetType(Decimal))
            .Columns.Add("CSRQualiAddition", GetType(Decimal))
            .Columns.Add("CSRQualiAdjImpairment", GetType(Decimal))
            .Columns.Add("CSRNonQualiHistoricalAdjustment", GetType(Decimal))
            .Columns.Add("CSRNonQualiAddition", GetType(Decimal))
            .Columns.Add("CSRNonQualiAdjImpairment", GetType(Decimal))
            .Columns.Add("APQualiHistoricalAdjustment", GetType(Decimal))
            .Columns.Add("APQualiAddition", GetType(Decimal))
            .Columns.Add("APQualiAdjImpairment", GetType(Decimal))
            .Columns.Add("APNonQualiHistoricalAdjustment", GetType(Decimal))
            .Columns.Add("APNonQualiAddition", GetType(Decimal))
            .Columns.Add("APNonQualiAdjImpairment", GetType(Decimal))
        End With

        ' One row per CA item. Its historical adjustment columns are filled from the sheet's
        ' expenditure and residual columns rather than from the asset-level figures.
        With dtblCAEntry
            .Columns.Add("Fin_AR_CAEntry_Code", GetType(String))
            .Columns.Add("Fin_AR_CAItem_Code", GetType(String))
            .Columns.Add("CAItemCode", GetType(String))
            .Columns.Add("CAItem", GetType(String))
            .Columns.Add("QualiHistoricalAdjustment", GetType(Decimal))
            .Columns.Add("QualiAddition", GetType(Decimal))
            .Columns.Add("QualiAdjImpairment", GetType(Decimal))
            .Columns.Add("NonQualiHistoricalAdjustment", GetType(Decimal))
            .Columns.Add("NonQualiAddition", GetType(Decimal))
            .Columns.Add("NonQualiAdjImpairment", GetType(Decimal))
        End With
    End Sub

    'Function to component the Excel Column Name with the Profile Table Column Name
    Private Function gf_ValidateExcelColumnName(ByRef lExcelDataset As DataSet) As Boolean
        ' Compares the captions of the 22 columns read from the sheet with the expected headers,
        ' lowercased, and renames each matching column to the internal name later code looks rows
        ' up by. Every column is checked rather than stopping at the first mismatch. A sheet with
        ' fewer than 22 columns makes the Columns index throw, and the Catch returns False; with
        ' no table or no rows the result stays True and the empty case is left to
        ' pf_ImportARCAEntryExcelValidation.
        Try
            'Initialize Parameter
            gf_ValidateExcelColumnName = True

            With lExcelDataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Each expected string is the caption gf_ClearDatatable gives the same
                            ' column on export, lowercased, so a header changed on one side must
                            ' be changed on the other for an exported file to import.
                            If .Columns(0).Caption.ToString.ToLower <> "asset item code" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(0).ColumnName = "AssetItemCode"
                            End If

                            If .Columns(1).Caption.ToString.ToLower <> "asset item description" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(1).ColumnName = "AssetItem"
                            End If

                            If .Columns(2).Caption.ToString.ToLower <> "ca item code" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(2).ColumnName = "CAItemCode"
                            End If

                            If .Columns(3).Caption.ToString.ToLower <> "ca item description" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(3).ColumnName = "CAItem"
                            End If

                            If .Columns(4).Caption.ToString.ToLower <> "at cost/valuation - historical adj_(total)" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                ' Total columns are renamed as well, although the import only
                                ' checks their format; the working tables keep just the qualifying
                                ' and non-qualifying parts.
                                .Columns(4).ColumnName = "CSRHistAdjTotal"
                            End If
                            If .Columns(5).Caption.ToString.ToLower <> "at cost/valuation - historical adj_(qualifying)" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(5).ColumnName = "CSRQualiHistoricalAdjustment"
                            End If
                            If .Columns(6).Caption.ToString.ToLower <> "at cost/valuation - historical adj_(non-qualifying)" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(6).ColumnName = "CSRNonQualiHistoricalAdjustment"
                            End If

                            If .Columns(7).Caption.ToString.ToLower <> "at cost/valuation - additions_(total)" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(7).ColumnName = "CSRAdditionTotal"
                            End If
                            If .Columns(8).Caption.ToString.ToLower <> "at cost/valuation - additions_(qualifying)" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(8).ColumnName = "CSRQualiAddition"
                            End If
                            If .Columns(9).Caption.ToString.ToLower <> "at cost/valuation - additions_(non-qualifying)" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(9).ColumnName = "CSRNonQualiAddition"
                            End If

                            If .Columns(10).Caption.ToString.ToLower <> "at cost/valuation - adj/ (impairment)_(total)" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(10).ColumnName = "CSRAdjImpairmentTotal"
                            End If
                            If .Columns(11).Caption.ToString.ToLower <> "at cost/valuation - adj/ (impairment)_(qualifying)" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(11).ColumnName = "CSRQualiAdjImpairment"
                            End If
                            If .Columns(12).Caption.ToString.ToLower <> "at cost/valuation - adj/ (impairment)_(non-qualifying)" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(12).ColumnName = "CSRNonQualiAdjImpairment"
                            End If

                            If .Columns(13).Caption.ToString.ToLower <> "acc depn - historical adj_(total)" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(13).ColumnName = "APHistAdjTotal"
                            End If
                            If .Columns(14).Caption.ToString.ToLower <> "acc depn - historical adj_(qualifying)" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(14).ColumnName = "APQualiHistoricalAdjustment"
                            End If
                            If .Columns(15).Caption.ToString.ToLower <> "acc depn - historical adj_(non-qualifying)" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(15).ColumnName = "APNonQualiHistoricalAdjustment"
                            End If

                            If .Columns(16).Caption.ToString.ToLower <> "acc depn - additions_(total)" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(16).ColumnName = "APAdditionTotal"
                            End If
                            If .Columns(17).Caption.ToString.ToLower <> "acc depn - additions_(qualifying)" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(17).ColumnName = "APQualiAddition"
                            End If
                            If .Columns(18).Caption.ToString.ToLower <> "acc depn - additions_(non-qualifying)" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(18).ColumnName = "APNonQualiAddition"
                            End If

                            ' Column 19 goes straight to the non-qualifying impairment: the layout
                            ' has no total or qualifying accumulated-depreciation impairment
                            ' column, matching the export columns.
                            If .Columns(19).Caption.ToString.ToLower <> "acc depn - adj/ (impairment)_(non-qualifying)" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(19).ColumnName = "APNonQualiAdjImpairment"
                            End If
                            ' The last two columns, U and V in the error log, feed the CA item's
                            ' historical adjustments rather than the asset row.
                            If .Columns(20).Caption.ToString.ToLower <> "qualifying expenditure historical adj" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(20).ColumnName = "ExpenditureHistAdj"
                            End If
                            If .Columns(21).Caption.ToString.ToLower <> "residual expenditure historical adj" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(21).ColumnName = "ResidualHistAdj"
                            End If
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' Any exception, including a missing column index, is treated as a header mismatch.
            gf_ValidateExcelColumnName = False
        End Try
    End Function

    'Function to validate the excel profile when importing
    Private Function pf_ImportARCAEntryExcelValidation(ByRef lExcelDataset As DataSet, ByRef sFiscalMonth As String, ByRef tblErrorLog As DataTable) As Boolean
        ' Checks each sheet row cell by cell before any database lookup. Within a row the checks
        ' run in column order and stop at the row's first failure, so one row logs at most one
        ' error, while later rows are still checked; the result is False if any row failed. Rows
        ' are logged as the DataTable index plus one, and columns by their letters A to V.
        Dim lintRowCount As Integer

        Dim blnValid As Boolean
        Try
            'Initialize Parameter
            pf_ImportARCAEntryExcelValidation = True

            With lExcelDataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        ' An empty sheet is reported by message here and returns False without
                        ' logging any cell.
                        If .Rows.Count = 0 Then
                            gclsError.gf_ErrorHandler("NoData", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                            pf_ImportARCAEntryExcelValidation = False
                            Exit Function
                        End If

                        For lintRowCount = 0 To .Rows.Count - 1
                            blnValid = True
                            ' Asset code and description are required on every row. CA code and
                            ' description are checked later, once the asset's financing type is
                            ' known.
                            If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("AssetItemCode")).Length = 0 Then
                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "A", CStr(lintRowCount + 1), CStr(0), "Asset Item Code", "", "")
                                pf_ImportARCAEntryExcelValidation = False
                                blnValid = False
                            End If

                            If blnValid Then
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("AssetItem")).Length = 0 Then
                                    pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "B", CStr(lintRowCount + 1), CStr(0), "Asset Item Description", "", "")
                                    pf_ImportARCAEntryExcelValidation = False
                                    blnValid = False
                                End If
                            End If

                            If blnValid Then
                                ' Blank numeric cells are skipped by these checks; a filled cell
                                ' must pass IsNumeric, otherwise code 3 is logged for its column.
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("CSRHistAdjTotal")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("CSRHistAdjTotal")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "E", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If
                                End If
                            End If


                            If blnValid Then
                                ' Historical adjustment columns may hold a non-zero value only in
                                ' period 1 or under a YEAR transaction type; otherwise code 10 is
                                ' logged. For example, in period 4 a cell holding 500 fails here,
                                ' while 0 or a blank cell passes.
                                If gTransactionYearType <> "YEAR" Then
                                    If sFiscalMonth <> "1" Then
                                        If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("CSRHistAdjTotal")) <> "" Then
                                            If clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("CSRHistAdjTotal")) <> 0 Then
                                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "E", CStr(lintRowCount + 1), CStr(10), "", "", "")
                                                'Issue an error message to stop import
                                                pf_ImportARCAEntryExcelValidation = False
                                                blnValid = False
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                            ' The qualifying and non-qualifying parts get the same pair of checks
                            ' as the total: numeric first, then the first-period rule.
                            If blnValid Then
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("CSRQualiHistoricalAdjustment")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("CSRQualiHistoricalAdjustment")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "F", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If
                                End If
                            End If

                            If blnValid Then
                                If gTransactionYearType <> "YEAR" Then
                                    If sFiscalMonth <> "1" Then
                                        If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("CSRQualiHistoricalAdjustment")) <> "" Then
                                            If clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("CSRQualiHistoricalAdjustment")) <> 0 Then
                                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "F", CStr(lintRowCount + 1), CStr(10), "", "", "")
                                                'Issue an error message to stop import
                                                pf_ImportARCAEntryExcelValidation = False
                                                blnValid = False
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                            If blnValid Then
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("CSRNonQualiHistoricalAdjustment")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("CSRNonQualiHistoricalAdjustment")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "G", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If
                                End If
                            End If

                            If blnValid Then
                                If gTransactionYearType <> "YEAR" Then
                                    If sFiscalMonth <> "1" Then
                                        If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("CSRNonQualiHistoricalAdjustment")) <> "" Then
                                            If clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("CSRNonQualiHistoricalAdjustment")) <> 0 Then
                                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "G", CStr(lintRowCount + 1), CStr(10), "", "", "")
                                                'Issue an error message to stop import
                                                pf_ImportARCAEntryExcelValidation = False
                                                blnValid = False
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                            If blnValid Then
                                ' Additions must also be zero or more. The ElseIf runs only after
                                ' the numeric test succeeds, and a negative value such as -50 is
                                ' logged with code 22, while 0 passes.
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("CSRAdditionTotal")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("CSRAdditionTotal")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "H", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    ElseIf clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("CSRAdditionTotal")) < 0 Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "H", CStr(lintRowCount + 1), CStr(22), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If

                                End If
                            End If

                            If blnValid Then
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("CSRQualiAddition")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("CSRQualiAddition")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "I", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    ElseIf clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("CSRQualiAddition")) < 0 Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "I", CStr(lintRowCount + 1), CStr(22), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If
                                End If
                            End If

                            If blnValid Then
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("CSRNonQualiAddition")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("CSRNonQualiAddition")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "J", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    ElseIf clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("CSRNonQualiAddition")) < 0 Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "J", CStr(lintRowCount + 1), CStr(22), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If

                                End If
                            End If

                            ' Impairment columns only need to be numeric; negative values are
                            ' accepted here and no first-period rule applies.
                            If blnValid Then
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("CSRAdjImpairmentTotal")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("CSRAdjImpairmentTotal")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "K", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If
                                End If
                            End If

                            If blnValid Then
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("CSRQualiAdjImpairment")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("CSRQualiAdjImpairment")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "L", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If
                                End If
                            End If

                            If blnValid Then
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("CSRNonQualiAdjImpairment")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("CSRNonQualiAdjImpairment")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "M", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If
                                End If
                            End If

                            ' Accumulated-depreciation historical columns repeat the cost side's
                            ' numeric and first-period checks, under letters N, O and P.
                            If blnValid Then
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("APHistAdjTotal")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("APHistAdjTotal")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "N", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If

                                End If
                            End If

                            If blnValid Then
                                If gTransactionYearType <> "YEAR" Then
                                    If sFiscalMonth <> "1" Then
                                        If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("APHistAdjTotal")) <> "" Then
                                            If clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("APHistAdjTotal")) <> 0 Then
                                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "N", CStr(lintRowCount + 1), CStr(10), "", "", "")
                                                'Issue an error message to stop import
                                                pf_ImportARCAEntryExcelValidation = False
                                                blnValid = False
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                            If blnValid Then
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("APQualiHistoricalAdjustment")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("APQualiHistoricalAdjustment")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "O", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If
                                End If
                            End If

                            If blnValid Then
                                If gTransactionYearType <> "YEAR" Then
                                    If sFiscalMonth <> "1" Then
                                        If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("APQualiHistoricalAdjustment")) <> "" Then
                                            If clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("APQualiHistoricalAdjustment")) <> 0 Then
                                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "O", CStr(lintRowCount + 1), CStr(10), "", "", "")
                                                'Issue an error message to stop import
                                                pf_ImportARCAEntryExcelValidation = False
                                                blnValid = False
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                            If blnValid Then
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("APNonQualiHistoricalAdjustment")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("APNonQualiHistoricalAdjustment")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "P", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If

                                End If
                            End If

                            If blnValid Then
                                If gTransactionYearType <> "YEAR" Then
                                    If sFiscalMonth <> "1" Then
                                        If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("APNonQualiHistoricalAdjustment")) <> "" Then
                                            If clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("APNonQualiHistoricalAdjustment")) <> 0 Then
                                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "P", CStr(lintRowCount + 1), CStr(10), "", "", "")
                                                'Issue an error message to stop import
                                                pf_ImportARCAEntryExcelValidation = False
                                                blnValid = False
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                            ' The accumulated-depreciation total and qualifying additions reject
                            ' negatives in the same way as the cost additions.
                            If blnValid Then
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("APAdditionTotal")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("APAdditionTotal")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "Q", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    ElseIf clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("APAdditionTotal")) < 0 Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "Q", CStr(lintRowCount + 1), CStr(22), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If
                                End If
                            End If

                            If blnValid Then
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("APQualiAddition")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("APQualiAddition")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "R", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    ElseIf clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("APQualiAddition")) < 0 Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "R", CStr(lintRowCount + 1), CStr(22), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If
                                End If
                            End If

                            ' The non-qualifying accumulated-depreciation addition, column S, gets
                            ' only the numeric check at this stage.
                            If blnValid Then
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("APNonQualiAddition")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("APNonQualiAddition")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "S", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If

                                End If
                            End If

                            If blnValid Then
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("APNonQualiAdjImpairment")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("APNonQualiAdjImpairment")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "T", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If
                                End If
                            End If

                            ' The expenditure and residual historical adjustments, which end up on
                            ' the CA entry, follow the first-period rule as well.
                            If blnValid Then
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("ExpenditureHistAdj")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("ExpenditureHistAdj")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "U", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If

                                End If
                            End If

                            If blnValid Then
                                If gTransactionYearType <> "YEAR" Then
                                    If sFiscalMonth <> "1" Then
                                        If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("ExpenditureHistAdj")) <> "" Then
                                            If clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("ExpenditureHistAdj")) <> 0 Then
                                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "U", CStr(lintRowCount + 1), CStr(10), "", "", "")
                                                'Issue an error message to stop import
                                                pf_ImportARCAEntryExcelValidation = False
                                                blnValid = False
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                            If blnValid Then
                                If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("ResidualHistAdj")) <> "" Then
                                    If Not IsNumeric(.Rows(lintRowCount).Item("ResidualHistAdj")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "V", CStr(lintRowCount + 1), CStr(3), "", "", "")
                                        pf_ImportARCAEntryExcelValidation = False
                                        blnValid = False
                                    End If

                                End If
                            End If

                            If blnValid Then
                                If gTransactionYearType <> "YEAR" Then
                                    If sFiscalMonth <> "1" Then
                                        If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("ResidualHistAdj")) <> "" Then
                                            If clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("ResidualHistAdj")) <> 0 Then
                                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "V", CStr(lintRowCount + 1), CStr(10), "", "", "")
                                                'Issue an error message to stop import
                                                pf_ImportARCAEntryExcelValidation = False
                                                blnValid = False
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End With
                End If
            End With

        Catch ex As Exception
            ' An exception, such as a renamed column missing from the row, fails the whole check
            ' without logging a cell.
            pf_ImportARCAEntryExcelValidation = False
        End Try

    End Function

    'Function to validate the excel profile based on the available criteria before continuing 
    Private Function gf_ValidatedImportARCAEntryExcel(ByRef lExcelDataset As DataSet, ByRef tblErrorLog As DataTable, ByRef sFiscalPeriod As String, ByRef dtblAREntry As DataTable, ByVal dtblCAEntry As DataTable, ByRef sOriWorksheetName As String) As Boolean
        ' Matches each sheet row against master data and, for valid rows, folds its rounded
        ' amounts into the asset and CA entry tables. Rows that fail here are left out of the
        ' tables while the loop goes on to the rest, and any failure makes the result False so
        ' gf_ImportARCAEntry writes the error sheet instead of saving. dtblCAEntry is passed
        ' ByVal, but a DataTable is a reference type, so the rows added here still reach the
        ' caller.
        Dim lintRowCount As Integer
        Dim sDataType As String
        Dim blnValid As Boolean

        Dim sFin_FA_Item_Code As String
        Dim sFin_FA_Entry_Code, sFin_FA_CAEntry_Code, sFin_FA_CAItem_Code As String
        Dim dblExpenditureHistAdj, dblResidualHistAdj As Double

        Dim dblCSRQualiHistoricalAdjustment, dblCSRNonQualiHistoricalAdjustment, dblCSRQualiAddition, dblCSRNonQualiAddition, dblCSRQualiAdjImpairment, dblCSRNonQualiAdjImpairment As Double
        Dim dblAPQualiHistoricalAdjustment, dblAPNonQualiHistoricalAdjustment, dblAPQualiAddition, dblAPNonQualiAddition, dblAPNonQualiAdjImpairment As Double


        ' Written into the asset row's qualifying accumulated-depreciation impairment, for which
        ' the sheet has no column.
        Const dblSetZeroCommon As Double = 0
        Dim drAssetItem() As DataRow
        Dim drCAItem() As DataRow
        Dim drNew As DataRow

        Try
            'Initialize Parameter
            gf_ValidatedImportARCAEntryExcel = True

            With lExcelDataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For lintRowCount = 0 To .Rows.Count - 1
                                blnValid = True
                                ' Every per-row value is reset because the lookup methods write
                                ' their ByRef outputs only when they find a row; without the reset
                                ' a missing match would inherit the previous row's codes.
                                sFin_FA_Item_Code = "" 'Initialize
                                sDataType = "" 'Initialize
                                sFin_FA_CAItem_Code = "" 'Initialize
                                sFin_FA_CAEntry_Code = ""
                                sFin_FA_Entry_Code = ""
                                dblCSRQualiAddition = 0
                                dblCSRNonQualiAddition = 0
                                dblCSRQualiHistoricalAdjustment = 0
                                dblCSRNonQualiHistoricalAdjustment = 0
                                dblCSRQualiAdjImpairment = 0
                                dblCSRNonQualiAdjImpairment = 0
                                dblAPQualiAddition = 0
                                dblAPQualiHistoricalAdjustment = 0
                                dblAPNonQualiAddition = 0
                                dblAPNonQualiHistoricalAdjustment = 0
                                dblAPNonQualiAdjImpairment = 0
                                dblExpenditureHistAdj = 0
                                dblResidualHistAdj = 0

                                'To get the Asset Item PK 
                                If Not gf_ValidatedAssetItem(Trim(CStr(.Rows(lintRowCount).Item("AssetItemCode"))), Trim(CStr(.Rows(lintRowCount).Item("AssetItem"))), sFin_FA_Item_Code, sDataType) Then
                                    ' An asset code and description pair with no match in
                                    ' M_AR_AssetItem for this company is logged against column A
                                    ' with code 27. Both values must match together, after
                                    ' trimming.
                                    pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "A", CStr(lintRowCount + 1), CStr(27), "Asset Item", "", "")
                                    gf_ValidatedImportARCAEntryExcel = False
                                    blnValid = False
                                End If

                                If blnValid Then
                                    ' FINTYPE2 items require a CA item code and description;
                                    ' FINTYPE3 items must leave both blank and are logged with
                                    ' code 20 if not. Other financing types skip both checks and
                                    ' never produce a CA row.
                                    If sDataType = "FINTYPE2" Then
                                        If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("CAItemCode")).Length = 0 Then
                                            pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "C", CStr(lintRowCount + 1), CStr(0), "CA Item Code", "", "")
                                            gf_ValidatedImportARCAEntryExcel = False
                                            blnValid = False
                                        End If

                                        If blnValid Then
                                            If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("CAItem")).Length = 0 Then
                                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "D", CStr(lintRowCount + 1), CStr(0), "CA Item Description", "", "")
                                                gf_ValidatedImportARCAEntryExcel = False
                                                blnValid = False
                                            End If
                                        End If
                                    ElseIf sDataType = "FINTYPE3" Then
                                        If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("CAItemCode")) <> "" Then
                                            pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "C", CStr(lintRowCount + 1), CStr(20), "", "", "")
                                            gf_ValidatedImportARCAEntryExcel = False
                                            blnValid = False
                                        End If

                                        If blnValid Then
                                            If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("CAItem")) <> "" Then
                                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "D", CStr(lintRowCount + 1), CStr(20), "", "", "")
                                                gf_ValidatedImportARCAEntryExcel = False
                                                blnValid = False
                                            End If
                                        End If
                                    End If
                                End If

                                If blnValid Then
                                    If sDataType = "FINTYPE2" Then
                                        ' The CA item is looked up by the same code and
                                        ' description pair; its key is needed to find an existing
                                        ' CA entry and to merge rows in dtblCAEntry.
                                        If Not gf_ValidatedCAItem(Trim(CStr(.Rows(lintRowCount).Item("CAItemCode"))), Trim(CStr(.Rows(lintRowCount).Item("CAItem"))), sFin_FA_CAItem_Code) Then
                                            pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "C", CStr(lintRowCount + 1), CStr(27), "CA Item", "", "")
                                            gf_ValidatedImportARCAEntryExcel = False
                                            blnValid = False
                                        End If
                                    End If
                                End If

                                If blnValid Then
                                    If sDataType = "FINTYPE2" Then
                                        ' Fills sFin_FA_CAEntry_Code when this CA item already has
                                        ' an entry for the current year and this period; otherwise
                                        ' it stays "", which later selects the insert procedure.
                                        gs_ValidatedCAEntry(sFiscalPeriod, sFin_FA_CAItem_Code, sFin_FA_CAEntry_Code)
                                    End If
                                End If

                                If blnValid Then
                                    ' Same lookup for the asset entry, done for every valid row
                                    ' whatever its financing type.
                                    gs_ValidatedAREntry(sFiscalPeriod, sFin_FA_Item_Code, sFin_FA_Entry_Code)
                                End If


                                ' Amounts are rounded to whole units with Math.Round's default
                                ' midpoint-to-even rule, so 2.5 becomes 2 and 3.5 becomes 4. They
                                ' are computed even for invalid rows, but used only when the row
                                ' is valid.
                                dblCSRQualiHistoricalAdjustment = Math.Round(clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("CSRQualiHistoricalAdjustment")), 0)
                                dblCSRNonQualiHistoricalAdjustment = Math.Round(clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("CSRNonQualiHistoricalAdjustment")), 0)
                                dblCSRQualiAddition = Math.Round(clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("CSRQualiAddition")), 0)
                                dblCSRNonQualiAddition = Math.Round(clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("CSRNonQualiAddition")), 0)
                                dblCSRQualiAdjImpairment = Math.Round(clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("CSRQualiAdjImpairment")), 0)
                                dblCSRNonQualiAdjImpairment = Math.Round(clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("CSRNonQualiAdjImpairment")), 0)

                                dblAPQualiHistoricalAdjustment = Math.Round(clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("APQualiHistoricalAdjustment")), 0)
                                dblAPNonQualiHistoricalAdjustment = Math.Round(clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("APNonQualiHistoricalAdjustment")), 0)
                                dblAPQualiAddition = Math.Round(clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("APQualiAddition")), 0)
                                dblAPNonQualiAddition = Math.Round(clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("APNonQualiAddition")), 0)
                                dblAPNonQualiAdjImpairment = Math.Round(clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("APNonQualiAdjImpairment")), 0)
                                dblExpenditureHistAdj = Math.Round(clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("ExpenditureHistAdj")), 0)
                                dblResidualHistAdj = Math.Round(clsExtended.IsDBNumberNull(.Rows(lintRowCount).Item("ResidualHistAdj")), 0)

                                If blnValid Then
                                    If sDataType = "FINTYPE2" Then
                                        ' Rows are merged by CA item key: the first sheet row
                                        ' creates the table row and later rows for the same CA
                                        ' item add to it. For example, two rows carrying 120 and
                                        ' 80 as expenditure historical adjustment leave 200 in
                                        ' QualiHistoricalAdjustment.
                                        drCAItem = dtblCAEntry.Select("Fin_AR_CAItem_Code = '" & sFin_FA_CAItem_Code & "'")
                                        If drCAItem.Length = 0 Then
                                            drNew = dtblCAEntry.NewRow
                                            drNew.Item("Fin_AR_CAEntry_Code") = sFin_FA_CAEntry_Code
                                            drNew.Item("Fin_AR_CAItem_Code") = sFin_FA_CAItem_Code
                                            drNew.Item("CAItemCode") = Trim(CStr(.Rows(lintRowCount).Item("CAItemCode")))
                                            drNew.Item("CAItem") = Trim(CStr(.Rows(lintRowCount).Item("CAItem")))
                                            ' The CA entry's qualifying historical adjustment
                                            ' comes from the sheet's expenditure column, and on
                                            ' the NonQualiHistoricalAdjustment line its
                                            ' non-qualifying one comes from the residual column.
                                            drNew.Item("QualiHistoricalAdjustment") = dblExpenditureHistAdj
                                            drNew.Item("QualiAddition") = dblCSRQualiAddition
                                            drNew.Item("QualiAdjImpairment") = dblCSRQualiAdjImpairment
                                            drNew.Item("NonQualiHistoricalAdjustment") = dblResidualHistAdj
                                            drNew.Item("NonQualiAddition") = dblCSRQualiAddition
                                            drNew.Item("NonQualiAdjImpairment") = dblCSRQualiAdjImpairment
                                            dtblCAEntry.Rows.Add(drNew)
                                        Else
                                            drCAItem(0).Item("QualiHistoricalAdjustment") = clsExtended.IsDBNumberNull(drCAItem(0).Item("QualiHistoricalAdjustment")) + dblExpenditureHistAdj
                                            drCAItem(0).Item("QualiAddition") = clsExtended.IsDBNumberNull(drCAItem(0).Item("QualiAddition")) + dblCSRQualiAddition
                                            drCAItem(0).Item("QualiAdjImpairment") = clsExtended.IsDBNumberNull(drCAItem(0).Item("QualiAdjImpairment")) + dblCSRQualiAdjImpairment

                                            drCAItem(0).Item("NonQualiHistoricalAdjustment") = clsExtended.IsDBNumberNull(drCAItem(0).Item("NonQualiHistoricalAdjustment")) + dblResidualHistAdj
                                            drCAItem(0).Item("NonQualiAddition") = clsExtended.IsDBNumberNull(drCAItem(0).Item("NonQualiAddition")) + dblCSRQualiAddition
                                            drCAItem(0).Item("NonQualiAdjImpairment") = clsExtended.IsDBNumberNull(drCAItem(0).Item("NonQualiAdjImpairment")) + dblCSRQualiAdjImpairment
                                        End If
                                    End If

                                    'For AR Entry
                                    drAssetItem = dtblAREntry.Select("Fin_AR_Item_Code = '" & sFin_FA_Item_Code & "'")
                                    ' Asset rows merge the same way by asset key. For example, two
                                    ' sheet rows for one asset with cost qualifying additions of
                                    ' 100 and 250 end as one row holding 350, saved as a single
                                    ' entry. The first row's entry code, item code, description
                                    ' and financing type are the ones kept.
                                    If drAssetItem.Length = 0 Then
                                        drNew = dtblAREntry.NewRow
                                        drNew.Item("Fin_AR_Entry_Code") = sFin_FA_Entry_Code
                                        drNew.Item("Fin_AR_Item_Code") = sFin_FA_Item_Code
                                        drNew.Item("ARItemCode") = Trim(CStr(.Rows(lintRowCount).Item("AssetItemCode")))
                                        drNew.Item("ARItem") = Trim(CStr(.Rows(lintRowCount).Item("AssetItem")))
                                        drNew.Item("TypeOfFinancingCode") = sDataType
                                        drNew.Item("CSRQualiHistoricalAdjustment") = dblCSRQualiHistoricalAdjustment
                                        drNew.Item("CSRQualiAddition") = dblCSRQualiAddition
                                        drNew.Item("CSRQualiAdjImpairment") = dblCSRQualiAdjImpairment
                                        drNew.Item("CSRNonQualiHistoricalAdjustment") = dblCSRNonQualiHistoricalAdjustment
                                        drNew.Item("CSRNonQualiAddition") = dblCSRNonQualiAddition
                                        drNew.Item("CSRNonQualiAdjImpairment") = dblCSRNonQualiAdjImpairment

                                        drNew.Item("APQualiHistoricalAdjustment") = dblAPQualiHistoricalAdjustment
                                        drNew.Item("APQualiAddition") = dblAPQualiAddition
                                        drNew.Item("APQualiAdjImpairment") = dblSetZeroCommon
                                        drNew.Item("APNonQualiHistoricalAdjustment") = dblAPNonQualiHistoricalAdjustment
                                        drNew.Item("APNonQualiAddition") = dblAPNonQualiAddition
                                        drNew.Item("APNonQualiAdjImpairment") = dblAPNonQualiAdjImpairment
                                        dtblAREntry.Rows.Add(drNew)
                                    Else
                                        drAssetItem(0).Item("CSRQualiHistoricalAdjustment") = clsExtended.IsDBNumberNull(drAssetItem(0).Item("CSRQualiHistoricalAdjustment")) + dblCSRQualiHistoricalAdjustment
                                        drAssetItem(0).Item("CSRQualiAddition") = clsExtended.IsDBNumberNull(drAssetItem(0).Item("CSRQualiAddition")) + dblCSRQualiAddition
                                        drAssetItem(0).Item("CSRQualiAdjImpairment") = clsExtended.IsDBNumberNull(drAssetItem(0).Item("CSRQualiAdjImpairment")) + dblCSRQualiAdjImpairment
                                        drAssetItem(0).Item("CSRNonQualiHistoricalAdjustment") = clsExtended.IsDBNumberNull(drAssetItem(0).Item("CSRNonQualiHistoricalAdjustment")) + dblCSRNonQualiHistoricalAdjustment
                                        drAssetItem(0).Item("CSRNonQualiAddition") = clsExtended.IsDBNumberNull(drAssetItem(0).Item("CSRNonQualiAddition")) + dblCSRNonQualiAddition
                                        drAssetItem(0).Item("CSRNonQualiAdjImpairment") = clsExtended.IsDBNumberNull(drAssetItem(0).Item("CSRNonQualiAdjImpairment")) + dblCSRNonQualiAdjImpairment

                                        drAssetItem(0).Item("APQualiHistoricalAdjustment") = clsExtended.IsDBNumberNull(drAssetItem(0).Item("APQualiHistoricalAdjustment")) + dblAPQualiHistoricalAdjustment
                                        drAssetItem(0).Item("APQualiAddition") = clsExtended.IsDBNumberNull(drAssetItem(0).Item("APQualiAddition")) + dblAPQualiAddition
                                        drAssetItem(0).Item("APQualiAdjImpairment") = clsExtended.IsDBNumberNull(drAssetItem(0).Item("APQualiAdjImpairment")) + dblSetZeroCommon
                                        drAssetItem(0).Item("APNonQualiHistoricalAdjustment") = clsExtended.IsDBNumberNull(drAssetItem(0).Item("APNonQualiHistoricalAdjustment")) + dblAPNonQualiHistoricalAdjustment
                                        drAssetItem(0).Item("APNonQualiAddition") = clsExtended.IsDBNumberNull(drAssetItem(0).Item("APNonQualiAddition")) + dblAPNonQualiAddition
                                        drAssetItem(0).Item("APNonQualiAdjImpairment") = clsExtended.IsDBNumberNull(drAssetItem(0).Item("APNonQualiAdjImpairment")) + dblAPNonQualiAdjImpairment
                                    End If
                                End If

                            Next
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            ' An exception is reported and fails the step; rows already added stay in the tables,
            ' but the caller stops on False before saving them.
            Call gclsError.gf_ErrorHandler(ex, False)
            gf_ValidatedImportARCAEntryExcel = False
        End Try
    End Function

    ''' <summary>
    ''' Looks up the CA item key for this company by exact code and description. Single quotes are
    ''' doubled so a value such as A'B becomes A''B inside the SQL literal. The first row found sets
    ''' the key and returns True; no row or an exception gives False and leaves sFin_AR_CAItem_Code
    ''' unchanged.
    ''' </summary>
    Private Function gf_ValidatedCAItem(ByRef sCode As String, ByRef sDesc As String, ByRef sFin_AR_CAItem_Code As String) As Boolean
        Dim strQuery As String
        Dim strCode, strDesc As String
        Dim lds As DataSet

        Try
            'Initialize Parameter
            gf_ValidatedCAItem = False
            strQuery = ""

            'Initialize DataSet
            lds = New DataSet

            strCode = sCode
            strCode = strCode.Replace("'", "''")
            strDesc = sDesc
            strDesc = strDesc.Replace("'", "''")

            strQuery = String.Concat("SELECT Fin_AR_CAItem_Code ", _
                                    "FROM M_AR_CAItem WITH (NOLOCK) " _
                                    , "WHERE CompanyID = '", gCompanyID _
                                    , "' AND Code = '", strCode _
                                    , "' AND Description = '", strDesc, "'")
            lds = clsConnection.gf_ExecuteDataset(strQuery)

            With lds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFin_AR_CAItem_Code = CStr(.Rows(0).Item("Fin_AR_CAItem_Code"))
                            gf_ValidatedCAItem = True
                        End If
                    End With
                End If
            End With
        Catch ex As System.Exception
            gf_ValidatedCAItem = False
        End Try
    End Function

    'Validate if Asset Item exists in the DB, if yes, give the Fin_AR_Item_Code and the Type of Financing
    Private Function gf_ValidatedAssetItem(ByRef sCode As String, ByRef sDesc As String, ByRef sFin_AR_Item_Code As String, ByRef sTypeofFinancing As String) As Boolean
        ' Same lookup as gf_ValidatedCAItem against M_AR_AssetItem, also returning the financing
        ' type code that decides whether the row needs a CA item.
        Dim strQuery As String
        Dim strCode, strDesc As String
        Dim lds As DataSet

        Try
            'Initialize Parameter
            gf_ValidatedAssetItem = False
            strQuery = ""

            'Initialize DataSet
            lds = New DataSet

            strCode = sCode
            strCode = strCode.Replace("'", "''")
            strDesc = sDesc
            strDesc = strDesc.Replace("'", "''")

            strQuery = String.Concat("SELECT Fin_AR_Item_Code, TypeOfFinancingCode ", _
                                    "FROM M_AR_AssetItem WITH (NOLOCK) " _
                                    , "WHERE CompanyID = '", gCompanyID _
                                    , "' AND Code = '", strCode _
                                    , "' AND Description = '", strDesc, "'")
            lds = clsConnection.gf_ExecuteDataset(strQuery)

            With lds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFin_AR_Item_Code = CStr(.Rows(0).Item("Fin_AR_Item_Code"))
                            sTypeofFinancing = CStr(.Rows(0).Item("TypeOfFinancingCode"))
                            gf_ValidatedAssetItem = True
                        End If
                    End With
                End If
            End With
        Catch ex As System.Exception
            gf_ValidatedAssetItem = False
        End Try
    End Function

    'Validate if AR CA Entry exists in the DB, if yes, give the Fin_AR_CAEntry_Code
    Private Sub gs_ValidatedCAEntry(ByRef sFiscalPeriod As String, ByRef sFin_AR_CAItem_Code As String, ByRef sFin_AR_CAEntry_Code As String)
        ' Finds an existing CA entry for this item in gCurrentYear and the given month and returns
        ' its key through sFin_AR_CAEntry_Code. No matching row leaves the output as the caller
        ' set it, and an exception is swallowed with the same result.
        Dim sSql As String
        Dim lds As DataSet

        Try
            'Initialize Parameter
            sSql = ""

            'Initialize DataSet
            lds = New DataSet
            sSql = String.Concat("SELECT Fin_AR_CAEntry_Code ", _
                                    "FROM Trx_AR_CAEntry_Main WITH (NOLOCK) " _
                                    , "WHERE CompanyID = '", gCompanyID _
                                    , "' AND FiscalYear = '", gCurrentYear _
                                    , "' AND       FiscalMonth = '", sFiscalPeriod _
                                    , "' AND Fin_AR_CAItem_Code = '", sFin_AR_CAItem_Code _
                                    , "'" & vbTab & " ")
            lds = clsConnection.gf_ExecuteDataset(sSql)

            With lds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFin_AR_CAEntry_Code = CStr(.Rows(0).Item("Fin_AR_CAEntry_Code"))
                        End If
                    End With
                End If
            End With
        Catch ex As System.Exception

        End Try
    End Sub

    'Validate if AR Entry exists in the DB, if yes, give the Fin_AR_Entry_Code
    Private Sub gs_ValidatedAREntry(ByRef sFiscalPeriod As String, ByRef sFin_AR_Item_Code As String, ByRef sFin_AR_Entry_Code As String)
        ' Asset counterpart of gs_ValidatedCAEntry, reading Trx_AR_Entry_Main by item, year and
        ' month; no row or an exception leaves the caller's "" in place.
        Dim sSql As String
        Dim lds As DataSet

        Try
            'Initialize Parameter
            sSql = ""

            'Initialize DataSet
            lds = New DataSet
            sSql = String.Concat("SELECT Fin_AR_Entry_Code ", _
                                    "FROM Trx_AR_Entry_Main WITH (NOLOCK) " _
                                    , "WHERE CompanyID = '", gCompanyID _
                                    , "' AND FiscalYear = '", gCurrentYear _
                                    , "' AND       FiscalMonth = '", sFiscalPeriod _
                                    , "' AND Fin_AR_Item_Code = '", sFin_AR_Item_Code, "'")
            lds = clsConnection.gf_ExecuteDataset(sSql)

            With lds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFin_AR_Entry_Code = CStr(.Rows(0).Item("Fin_AR_Entry_Code"))
                        End If
                    End With
                End If
            End With
        Catch ex As System.Exception

        End Try
    End Sub


    'For the Incremental import, the YTD, CF Additional amount has to be minusliy the prevAmount for the incremental import actual amount 
    Private Sub gf_RetrievePrevPeriodImportAmtMinusCurrentARCAEntryExcel(ByRef sFiscalPeriod As String, ByRef dtblAREntry As DataTable, dtblCAEntry As DataTable)
        ' Turns the sheet's year-to-date additions and impairments into movements for this period.
        ' For each CA and asset row it finds the latest earlier month in the current year that
        ' already has an entry, sums what was saved up to that month and subtracts it in place.
        ' Historical adjustments are left as entered. Nothing changes in period 1, under a YEAR
        ' transaction type, or for an item with no earlier entry.
        Dim intRowCount As Integer
        Dim strFin_FA_CAItem_Code, strFin_FA_Item_Code As String
        Dim strNextMonth As String
        Dim dblQualiAddition, dblNonQualiAddition, dblQualiAdjImpairment, dblNonQualiAdjImpairment As Double
        Dim dblPrevQualiAddition, dblPrevNonQualiAddition, dblPrevQualiAdjImpairment, dblPrevNonQualiAdjImpairment As Double
        Dim dblCSRQualiAddition, dblCSRNonQualiAddition, dblCSRQualiAdjImpairment, dblCSRNonQualiAdjImpairment As Double
        Dim dblAPQualiAddition, dblAPNonQualiAddition, dblAPQualiAdjImpairment, dblAPNonQualiAdjImpairment As Double
        Dim dblPrevCSRQualiAddition, dblPrevCSRNonQualiAddition, dblPrevCSRQualiAdjImpairment, dblPrevCSRNonQualiAdjImpairment As Double
        Dim dblPrevAPQualiAddition, dblPrevAPNonQualiAddition, dblPrevAPQualiAdjImpairment, dblPrevAPNonQualiAdjImpairment As Double
        Try
            If gTransactionYearType <> "YEAR" Then
                ' Period 1 has no earlier month in the year, so the sheet figures already are the
                ' period's movement.
                If sFiscalPeriod = "1" Then
                    Exit Sub
                End If

                With dtblCAEntry
                    If .Rows.Count > 0 Then
                        For intRowCount = 0 To .Rows.Count - 1
                            strFin_FA_CAItem_Code = CStr(.Rows(intRowCount).Item("Fin_AR_CAItem_Code"))

                            strNextMonth = ""
                            ' strNextMonth receives the highest earlier month that has an entry
                            ' for this CA item, or stays empty when there is none, in which case
                            ' the row is left as imported.
                            gs_RetrieveCAEntryPrevPeriod(sFiscalPeriod, strFin_FA_CAItem_Code, strNextMonth)
                            ' The previous amounts are zeroed for each row because
                            ' gs_RetrieveCAEntryPrevAmt only sets the data types it finds; an item
                            ' with only qualifying history keeps 0 on the non-qualifying side.
                            dblPrevQualiAddition = 0
                            dblPrevNonQualiAddition = 0
                            dblPrevQualiAdjImpairment = 0
                            dblPrevNonQualiAdjImpairment = 0
                            dblQualiAdjImpairment = 0
                            dblNonQualiAdjImpairment = 0
                            dblQualiAddition = 0
                            dblNonQualiAddition = 0

                            If Not strNextMonth = "" Then
                                dblQualiAddition = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("QualiAddition"))
                                dblNonQualiAddition = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("NonQualiAddition"))
                                dblQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("QualiAdjImpairment"))
                                dblNonQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("NonQualiAdjImpairment"))
                                ' Example: importing period 4 with entries saved for months 1 to 3
                                ' whose qualifying additions total 320, a sheet value of 500
                                ' becomes 180 for this period. A sheet value of 300 would become
                                ' -20, which gf_ValidatedAddMovAmt then rejects.
                                gs_RetrieveCAEntryPrevAmt(strNextMonth, strFin_FA_CAItem_Code, dblPrevQualiAddition, dblPrevNonQualiAddition, dblPrevQualiAdjImpairment, dblPrevNonQualiAdjImpairment)

                                'Deduct the Previous Month Cumulative Balance
                                dblQualiAddition = dblQualiAddition - dblPrevQualiAddition
                                dblNonQualiAddition = dblNonQualiAddition - dblPrevNonQualiAddition
                                dblQualiAdjImpairment = dblQualiAdjImpairment - dblPrevQualiAdjImpairment
                                dblNonQualiAdjImpairment = dblNonQualiAdjImpairment - dblPrevNonQualiAdjImpairment

                                'Return the value to the CAEntryDatatable
                                .Rows(intRowCount).Item("QualiAddition") = dblQualiAddition
                                .Rows(intRowCount).Item("QualiAdjImpairment") = dblQualiAdjImpairment
                                .Rows(intRowCount).Item("NonQualiAddition") = dblNonQualiAddition
                                .Rows(intRowCount).Item("NonQualiAdjImpairment") = dblNonQualiAdjImpairment
                            End If
                        Next
                    End If
                End With

                'For Asset Entry
                With dtblAREntry
                    If .Rows.Count > 0 Then
                        For intRowCount = 0 To .Rows.Count - 1
                            ' The asset side repeats this for each row, for both CSR and AP
                            ' figures, using the asset entry tables.
                            strFin_FA_Item_Code = CStr(.Rows(intRowCount).Item("Fin_AR_Item_Code"))
                            strNextMonth = ""
                            gs_RetrieveAREntryPrevPeriod(sFiscalPeriod, strFin_FA_Item_Code, strNextMonth)

                            dblPrevCSRQualiAddition = 0
                            dblPrevCSRNonQualiAddition = 0
                            dblPrevCSRQualiAdjImpairment = 0
                            dblPrevCSRNonQualiAdjImpairment = 0
                            dblPrevAPQualiAddition = 0
                            dblPrevAPNonQualiAddition = 0
                            dblPrevAPQualiAdjImpairment = 0
                            dblPrevAPNonQualiAdjImpairment = 0
                            dblCSRQualiAdjImpairment = 0
                            dblCSRNonQualiAdjImpairment = 0
                            dblCSRQualiAddition = 0
                            dblCSRNonQualiAddition = 0
                            dblAPQualiAdjImpairment = 0
                            dblAPNonQualiAdjImpairment = 0
                            dblAPQualiAddition = 0
                            dblAPNonQualiAddition = 0

                            If Not strNextMonth = "" Then
                                dblCSRQualiAddition = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("CSRQualiAddition"))
                                dblCSRNonQualiAddition = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("CSRNonQualiAddition"))
                                dblCSRQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("CSRQualiAdjImpairment"))
                                dblCSRNonQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("CSRNonQualiAdjImpairment"))
                                dblAPQualiAddition = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("APQualiAddition"))
                                dblAPNonQualiAddition = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("APNonQualiAddition"))
                                dblAPQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("APQualiAdjImpairment"))
                                dblAPNonQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("APNonQualiAdjImpairment"))
                                ' Previous sums here are grouped by CodeType as well as DataType,
                                ' filling eight prior amounts; any group not found keeps the zero
                                ' set above.
                                gs_RetrieveAREntryPrevAmt(strNextMonth, strFin_FA_Item_Code, dblPrevCSRQualiAddition, dblPrevCSRNonQualiAddition, dblPrevCSRQualiAdjImpairment, dblPrevCSRNonQualiAdjImpairment, dblPrevAPQualiAddition, dblPrevAPNonQualiAddition, dblPrevAPQualiAdjImpairment, dblPrevAPNonQualiAdjImpairment)

                                'Deduct the Previous Month Cumulative Balance
                                dblCSRQualiAddition = dblCSRQualiAddition - dblPrevCSRQualiAddition
                                dblCSRNonQualiAddition = dblCSRNonQualiAddition - dblPrevCSRNonQualiAddition
                                dblCSRQualiAdjImpairment = dblCSRQualiAdjImpairment - dblPrevCSRQualiAdjImpairment
                                dblCSRNonQualiAdjImpairment = dblCSRNonQualiAdjImpairment - dblPrevCSRNonQualiAdjImpairment

                                dblAPQualiAddition = dblAPQualiAddition - dblPrevAPQualiAddition
                                dblAPNonQualiAddition = dblAPNonQualiAddition - dblPrevAPNonQualiAddition
                                dblAPQualiAdjImpairment = dblAPQualiAdjImpairment - dblPrevAPQualiAdjImpairment
                                dblAPNonQualiAdjImpairment = dblAPNonQualiAdjImpairment - dblPrevAPNonQualiAdjImpairment

                                'Return the value to the AREntry Datatable
                                .Rows(intRowCount).Item("CSRQualiAddition") = dblCSRQualiAddition
                                .Rows(intRowCount).Item("CSRQualiAdjImpairment") = dblCSRQualiAdjImpairment
                                .Rows(intRowCount).Item("CSRNonQualiAddition") = dblCSRNonQualiAddition
                                .Rows(intRowCount).Item("CSRNonQualiAdjImpairment") = dblCSRNonQualiAdjImpairment

                                .Rows(intRowCount).Item("APQualiAddition") = dblAPQualiAddition
                                .Rows(intRowCount).Item("APQualiAdjImpairment") = dblAPQualiAdjImpairment
                                .Rows(intRowCount).Item("APNonQualiAddition") = dblAPNonQualiAddition
                                .Rows(intRowCount).Item("APNonQualiAdjImpairment") = dblAPNonQualiAdjImpairment
                            End If
                        Next
                    End If
                End With
            End If
        Catch ex As Exception
            ' This is a Sub, so an error is reported but not passed back, and gf_ImportARCAEntry
            ' carries on to the next step.
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns, as text, the highest month below sFiscalPeriod that has a CA entry for this item in
    ''' gCurrentYear. MAX over no matching rows still gives one row, holding NULL; the caller skips
    ''' the item when the converted value is empty. An exception leaves sPrevMonth as the caller set
    ''' it.
    ''' </summary>
    Private Sub gs_RetrieveCAEntryPrevPeriod(ByRef sFiscalPeriod As String, ByRef sFin_AR_CAItem_Code As String, ByRef sPrevMonth As String)
        Dim strQuery As String
        Dim lds As DataSet

        Try
            strQuery = ""

            'Initialize Parameter
            lds = New DataSet
            ' FiscalMonth is cast to INT so months compare as numbers, with 10 above 9, rather
            ' than as text, where "10" would sort before "9".
            strQuery = String.Concat("SELECT MAX(CAST(FiscalMonth AS INT)) FROM Trx_AR_CAEntry_Main WITH (NOLOCK) " _
                               , "WHERE CompanyID = '", gCompanyID _
                               , "' AND FiscalYear = '", gCurrentYear _
                               , "' AND       CAST(FiscalMonth AS INT) < '", sFiscalPeriod _
                               , "' AND Fin_AR_CAItem_Code = '", sFin_AR_CAItem_Code, "'")
            lds = clsConnection.gf_ExecuteDataset(strQuery)

            With lds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sPrevMonth = clsExtended.IsDBStrNull(.Rows(0).Item(0))
                        End If
                    End With
                End If
            End With
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sums additions and impairments of the CA entry details for this item from the start of
    ''' gCurrentYear through sPrevMonth, one row per DataType. QUALIFYING fills the qualifying
    ''' outputs and any other data type the non-qualifying ones; ISNULL turns missing amounts into 0
    ''' both inside and around the sums.
    ''' </summary>
    Private Sub gs_RetrieveCAEntryPrevAmt(ByRef sPrevMonth As String, ByRef sFin_AR_CAItem_Code As String, ByRef numPrevQualiAddition As Double, ByRef numPrevNonQualiAddition As Double, ByRef numPrevQualiAdjImpairment As Double, ByRef numPrevNonQualiAdjImpairment As Double)
        Dim strQuery As String
        Dim lds As DataSet
        Dim lintRow As Integer

        Try
            strQuery = ""
            'Initialize Parameter
            lds = New DataSet
            strQuery = String.Concat("SELECT DataType, ISNULL(SUM(ISNULL(Addition,0)),0) AS Addition, ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS AdjImpairment FROM Trx_AR_CAEntry_Main A WITH (NOLOCK) " _
                                     , "INNER JOIN Trx_AR_CAEntry_Detail B WITH (NOLOCK) ON      A.Fin_AR_CAEntry_Code = B.Fin_AR_CAEntry_Code WHERE CompanyID = '", gCompanyID _
                                     , "' AND FiscalYear = '", gCurrentYear _
                                     , "' AND       CAST(FiscalMonth AS INT) <= '", sPrevMonth _
                                     , "' AND Fin_AR_CAItem_Code = '", sFin_AR_CAItem_Code, "' GROUP BY DataType")
            lds = clsConnection.gf_ExecuteDataset(strQuery)

            With lds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For lintRow = 0 To .Rows.Count - 1
                                ' Data type values must match the "QUALIFYING" text written by
                                ' gf_SaveCAEntryDetail; any other value, such as "NONQUALIFYING",
                                ' falls into the non-qualifying branch.
                                If .Rows(lintRow).Item("DataType") = "QUALIFYING" Then
                                    numPrevQualiAddition = clsExtended.IsDBNumberNull(.Rows(lintRow).Item("Addition"))
                                    numPrevQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(lintRow).Item("AdjImpairment"))
                                Else
                                    numPrevNonQualiAddition = clsExtended.IsDBNumberNull(.Rows(lintRow).Item("Addition"))
                                    numPrevNonQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(lintRow).Item("AdjImpairment"))
                                End If
                            Next
                        End If
                    End With
                End If
            End With
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Asset counterpart of gs_RetrieveCAEntryPrevPeriod, taking the highest earlier month from
    ''' Trx_AR_Entry_Main for this asset item.
    ''' </summary>
    Private Sub gs_RetrieveAREntryPrevPeriod(ByRef sFiscalPeriod As String, ByRef sFin_AR_Item_Code As String, ByRef sPrevMonth As String)
        Dim strQuery As String
        Dim lds As DataSet

        Try
            strQuery = ""

            'Initialize Parameter
            lds = New DataSet
            strQuery = String.Concat("SELECT MAX(CAST(FiscalMonth AS INT)) FROM Trx_AR_Entry_Main WITH (NOLOCK) " _
                               , "WHERE CompanyID = '", gCompanyID _
                               , "' AND FiscalYear = '", gCurrentYear _
                               , "' AND       CAST(FiscalMonth AS INT) < '", sFiscalPeriod _
                               , "' AND Fin_AR_Item_Code = '", sFin_AR_Item_Code, "'")
            lds = clsConnection.gf_ExecuteDataset(strQuery)

            With lds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sPrevMonth = clsExtended.IsDBStrNull(.Rows(0).Item(0))
                        End If
                    End With
                End If
            End With
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same as gs_RetrieveCAEntryPrevAmt but grouped by CodeType too. CSR rows fill the CSR outputs
    ''' and every other code type the AP outputs, each split by QUALIFYING versus the rest, matching
    ''' the four pairs pf_SaveAREntryDetail writes.
    ''' </summary>
    Private Sub gs_RetrieveAREntryPrevAmt(ByRef sPrevMonth As String, ByRef sFin_AR_Item_Code As String, ByRef numPrevCSRQualiAddition As Double, ByRef numPrevCSRNonQualiAddition As Double, ByRef numPrevCSRQualiAdjImpairment As Double, ByRef numPrevCSRNonQualiAdjImpairment As Double, ByRef numPrevAPQualiAddition As Double, ByRef numPrevAPNonQualiAddition As Double, ByRef numPrevAPQualiAdjImpairment As Double, ByRef numPrevAPNonQualiAdjImpairment As Double)
        Dim strQuery As String
        Dim lds As DataSet
        Dim lintRow As Integer

        Try
            strQuery = ""
            'Initialize Parameter
            lds = New DataSet
            strQuery = String.Concat("SELECT DataType, CodeType, ISNULL(SUM(ISNULL(Addition,0)),0) AS Addition, ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS AdjImpairment FROM Trx_AR_Entry_Main A WITH (NOLOCK) " _
                                     , "INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON      A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code WHERE CompanyID = '", gCompanyID _
                                     , "' AND FiscalYear = '", gCurrentYear _
                                     , "' AND       CAST(FiscalMonth AS INT) <= '", sPrevMonth _
                                     , "' AND Fin_AR_Item_Code = '", sFin_AR_Item_Code, "' GROUP BY DataType, CodeType")
            lds = clsConnection.gf_ExecuteDataset(strQuery)

            With lds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For lintRow = 0 To .Rows.Count - 1
                                If .Rows(lintRow).Item("CodeType") = "CSR" Then
                                    If .Rows(lintRow).Item("DataType") = "QUALIFYING" Then
                                        numPrevCSRQualiAddition = clsExtended.IsDBNumberNull(.Rows(lintRow).Item("Addition"))
                                        numPrevCSRQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(lintRow).Item("AdjImpairment"))
                                    Else
                                        numPrevCSRNonQualiAddition = clsExtended.IsDBNumberNull(.Rows(lintRow).Item("Addition"))
                                        numPrevCSRNonQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(lintRow).Item("AdjImpairment"))
                                    End If
                                Else
                                    If .Rows(lintRow).Item("DataType") = "QUALIFYING" Then
                                        numPrevAPQualiAddition = clsExtended.IsDBNumberNull(.Rows(lintRow).Item("Addition"))
                                        numPrevAPQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(lintRow).Item("AdjImpairment"))
                                    Else
                                        numPrevAPNonQualiAddition = clsExtended.IsDBNumberNull(.Rows(lintRow).Item("Addition"))
                                        numPrevAPNonQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(lintRow).Item("AdjImpairment"))
                                    End If
                                End If
                            Next
                        End If
                    End With
                End If
            End With
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rejects additions that went below zero after the prior-period subtraction, logging each
    ''' sheet row whose description matches an offending item. It runs only outside period 1 and
    ''' YEAR mode, the same cases in which the subtraction happens. All matches are logged before
    ''' returning, so one item spread over three sheet rows produces three error entries.
    ''' </summary>
    Private Function gf_ValidatedAddMovAmt(ByRef sFiscalPeriod As String, ByRef dtblAREntry As DataTable, ByRef dtblCAEntry As DataTable, ByRef lExcelDataset As DataSet, ByRef tblErrorLog As DataTable) As Boolean
        Dim drTemp() As DataRow
        Dim intRowCount, lintRowCount As Integer
        Try
            'Initialize Parameter
            gf_ValidatedAddMovAmt = True

            'Check on the CSRAdditionTotal cannot be negative which excluded Disposal
            If gTransactionYearType <> "YEAR" Then
                If sFiscalPeriod <> "1" Then
                    With dtblCAEntry
                        If .Rows.Count > 0 Then
                            'Check on the CAdditionTotal cannot be negative which excluded Disposal
                            drTemp = .Select("QualiAddition < 0")
                            If drTemp.Length > 0 Then
                                For intRowCount = 0 To drTemp.Length - 1
                                    With lExcelDataset
                                        If .Tables.Count > 0 Then
                                            With .Tables(0)
                                                If .Rows.Count > 0 Then
                                                    For lintRowCount = 0 To .Rows.Count - 1
                                                        ' The working tables hold merged items, so the sheet
                                                        ' rows are found again by description to give the
                                                        ' user row numbers in the error sheet.
                                                        If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("CAItem")) = drTemp(intRowCount).Item("CAItem") Then
                                                            pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "I", CStr(lintRowCount + 1), CStr(35), drTemp(intRowCount).Item("CAItem"), "", "")
                                                            gf_ValidatedAddMovAmt = False
                                                        End If
                                                    Next
                                                End If
                                            End With
                                        End If
                                    End With
                                Next
                            End If
                        End If
                    End With

                    With dtblAREntry
                        If .Rows.Count > 0 Then
                            'Check on the CSRAdditionTotal cannot be negative which excluded Disposal
                            drTemp = .Select("CSRQualiAddition < 0")
                            If drTemp.Length > 0 Then
                                For intRowCount = 0 To drTemp.Length - 1
                                    With lExcelDataset
                                        If .Tables.Count > 0 Then
                                            With .Tables(0)
                                                If .Rows.Count > 0 Then
                                                    For lintRowCount = 0 To .Rows.Count - 1
                                                        If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("AssetItem")) = drTemp(intRowCount).Item("ARItem") Then
                                                            pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "I", CStr(lintRowCount + 1), CStr(36), drTemp(intRowCount).Item("ARItem"), "", "")
                                                            gf_ValidatedAddMovAmt = False
                                                        End If
                                                    Next
                                                End If
                                            End With
                                        End If
                                    End With
                                Next
                            End If

                            drTemp = .Select("CSRNonQualiAddition < 0")
                            If drTemp.Length > 0 Then
                                For intRowCount = 0 To drTemp.Length - 1
                                    With lExcelDataset
                                        If .Tables.Count > 0 Then
                                            With .Tables(0)
                                                If .Rows.Count > 0 Then
                                                    For lintRowCount = 0 To .Rows.Count - 1
                                                        If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("AssetItem")) = drTemp(intRowCount).Item("ARItem") Then
                                                            pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "J", CStr(lintRowCount + 1), CStr(36), drTemp(intRowCount).Item("ARItem"), "", "")
                                                            gf_ValidatedAddMovAmt = False
                                                        End If
                                                    Next
                                                End If
                                            End With
                                        End If
                                    End With
                                Next
                            End If

                            drTemp = .Select("APQualiAddition < 0")
                            If drTemp.Length > 0 Then
                                For intRowCount = 0 To drTemp.Length - 1
                                    With lExcelDataset
                                        If .Tables.Count > 0 Then
                                            With .Tables(0)
                                                If .Rows.Count > 0 Then
                                                    For lintRowCount = 0 To .Rows.Count - 1
                                                        If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("AssetItem")) = drTemp(intRowCount).Item("ARItem") Then
                                                            pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "R", CStr(lintRowCount + 1), CStr(36), drTemp(intRowCount).Item("ARItem"), "", "")
                                                            gf_ValidatedAddMovAmt = False
                                                        End If
                                                    Next
                                                End If
                                            End With
                                        End If
                                    End With
                                Next
                            End If

                            drTemp = .Select("APNonQualiAddition < 0")
                            If drTemp.Length > 0 Then
                                For intRowCount = 0 To drTemp.Length - 1
                                    With lExcelDataset
                                        If .Tables.Count > 0 Then
                                            With .Tables(0)
                                                If .Rows.Count > 0 Then
                                                    For lintRowCount = 0 To .Rows.Count - 1
                                                        If clsExtended.IsDBStrNull(.Rows(lintRowCount).Item("AssetItem")) = drTemp(intRowCount).Item("ARItem") Then
                                                            pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "S", CStr(lintRowCount + 1), CStr(36), drTemp(intRowCount).Item("ARItem"), "", "")
                                                            gf_ValidatedAddMovAmt = False
                                                        End If
                                                    Next
                                                End If
                                            End With
                                        End If
                                    End With
                                Next
                            End If
                        End If
                    End With
                End If
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidatedAddMovAmt = False
        End Try
    End Function

    ''' <summary>
    ''' For each asset row whose master has RestrictCarryForward set, compares carried-forward
    ''' totals with the item's ThresholdAmount and stops at the first item over it, with a message
    ''' naming the item. Only qualifying cost (CSR) figures enter the sums; the other parts do not
    ''' affect this check.
    ''' </summary>
    Private Function gf_ValidatedAREntryEntry(ByRef sFiscalPeriod As String, ByRef dtblAREntry As DataTable) As Boolean
        Dim sCriteria As String
        Dim intRowCount As Integer
        Dim dblThreshold As Double
        Dim dblTotalCF As Double
        Dim bytRestrict As Boolean
        Dim lds As DataSet
        Dim strItemCode, strTypeOfFinancingCode As String
        Dim numCSRQualiBalCF As Double
        Dim txtCSRQualiBalBF, txtCSRNonQualiBalBF, txtAPQualiBalBF, txtAPNonQualiBalBF As DrateTix.FMerge_NumberBox
        Dim txtCSRQualiHistoricalAdjustment, txtCSRNonQualiHistoricalAdjustment, txtCSRQualiAddition, txtCSRNonQualiAddition, txtCSRQualiAdjImpairment, txtCSRNonQualiAdjImpairment As DrateTix.FMerge_NumberBox
        Dim txtAPQualiHistoricalAdjustment, txtAPNonQualiHistoricalAdjustment, txtAPQualiAddition, txtAPNonQualiAddition As DrateTix.FMerge_NumberBox

        Try
            'Intialize Parameter
            gf_ValidatedAREntryEntry = True
            lds = New DataSet

            With dtblAREntry
                If .Rows.Count > 0 Then
                    For intRowCount = 0 To .Rows.Count - 1
                        strItemCode = CStr(.Rows(intRowCount).Item("Fin_AR_Item_Code"))
                        strTypeOfFinancingCode = CStr(.Rows(intRowCount).Item("TypeOfFinancingCode"))

                        'Check for CF Balance Cannot be higher than the threshold amount if Restrict Carry Forward is checked
                        sCriteria = "SELECT RestrictCarryForward, ThresholdAmount FROM M_AR_AssetItem WITH (NOLOCK) " _
                                    & "WHERE CompanyID = '" & gCompanyID _
                                    & "' AND Fin_AR_Item_Code = '" & strItemCode & "'"
                        ' Restriction flag and threshold are read for each item from
                        ' M_AR_AssetItem for this company.
                        lds = clsConnection.gf_ExecuteDataset(sCriteria)

                        With lds
                            If .Tables.Count > 0 Then
                                With .Tables(0)
                                    If .Rows.Count > 0 Then
                                        bytRestrict = clsExtended.IsDBBitNull(.Rows(0).Item("RestrictCarryForward"))
                                        dblThreshold = clsExtended.IsDBNumberNull(.Rows(0).Item("ThresholdAmount"))
                                    End If
                                End With
                            End If
                        End With

                        If bytRestrict Then
                            ' The pclsTrxAREntry routines return their figures through number
                            ' boxes. Throwaway boxes are created for each item and disposed once
                            ' the item's check ends.
                            txtCSRQualiBalBF = New DrateTix.FMerge_NumberBox
                            txtCSRNonQualiBalBF = New DrateTix.FMerge_NumberBox
                            txtAPQualiBalBF = New DrateTix.FMerge_NumberBox
                            txtAPNonQualiBalBF = New DrateTix.FMerge_NumberBox
                            txtCSRQualiHistoricalAdjustment = New DrateTix.FMerge_NumberBox
                            txtCSRNonQualiHistoricalAdjustment = New DrateTix.FMerge_NumberBox
                            txtCSRQualiAddition = New DrateTix.FMerge_NumberBox
                            txtCSRNonQualiAddition = New DrateTix.FMerge_NumberBox
                            txtCSRQualiAdjImpairment = New DrateTix.FMerge_NumberBox
                            txtCSRNonQualiAdjImpairment = New DrateTix.FMerge_NumberBox
                            txtAPQualiHistoricalAdjustment = New DrateTix.FMerge_NumberBox
                            txtAPNonQualiHistoricalAdjustment = New DrateTix.FMerge_NumberBox
                            txtAPQualiAddition = New DrateTix.FMerge_NumberBox
                            txtAPNonQualiAddition = New DrateTix.FMerge_NumberBox
                            Try

                            ' The three pclsTrxAREntry routines fill the number boxes and
                            ' numCSRQualiBalCF for this item, period and financing type; only the
                            ' qualifying CSR values are used below.
                            pclsTrxAREntry.gs_RetrieveBalBF(strItemCode, sFiscalPeriod, strTypeOfFinancingCode, txtCSRQualiBalBF, txtCSRNonQualiBalBF, txtAPQualiBalBF, txtAPNonQualiBalBF)
                            pclsTrxAREntry.gs_RetrieveCurrentPeriodLinkage(strItemCode, sFiscalPeriod, strTypeOfFinancingCode, txtCSRQualiHistoricalAdjustment, txtCSRNonQualiHistoricalAdjustment, txtCSRQualiAddition, txtCSRNonQualiAddition, txtCSRQualiAdjImpairment, txtCSRNonQualiAdjImpairment, txtAPQualiHistoricalAdjustment, txtAPNonQualiHistoricalAdjustment, txtAPQualiAddition, txtAPNonQualiAddition)
                            pclsTrxAREntry.ps_retrieveCFQualiAndNon(strItemCode, sFiscalPeriod, strTypeOfFinancingCode, numCSRQualiBalCF)

                            dblTotalCF = 0
                            ' First test: the sheet's qualifying historical adjustment, addition
                            ' and impairment plus numCSRQualiBalCF. With a threshold of 1000,
                            ' sheet values of 100, 300 and 0 and a carry-forward of 700, the sum
                            ' 1100 exceeds it and the check fails.
                            If clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("CSRQualiHistoricalAdjustment")) + clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("CSRQualiAddition")) + clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("CSRQualiAdjImpairment")) + numCSRQualiBalCF > dblThreshold Then
                                gclsError.gf_ErrorHandler("The total Balance C/F is higher than Threshold for " & .Rows(intRowCount).Item("ARItem"), MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                                gf_ValidatedAREntryEntry = False
                                Exit Function
                            Else
                                ' Second test, reached when the first passes: the same three sheet
                                ' amounts plus the brought-forward balance and the three
                                ' current-period figures from the number boxes. With sheet values
                                ' 100, 300 and 0, brought-forward 400 and current-period 50, 0 and
                                ' 0, the total is 850, under a threshold of 1000.
                                dblTotalCF = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("CSRQualiHistoricalAdjustment")) + clsExtended.IsDBNumberNull(txtCSRQualiBalBF.Text) + clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("CSRQualiAddition")) + clsExtended.IsDBNumberNull(txtCSRQualiHistoricalAdjustment.Text) + clsExtended.IsDBNumberNull(txtCSRQualiAddition.Text) + clsExtended.IsDBNumberNull(txtCSRQualiAdjImpairment.Text) + clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("CSRQualiAdjImpairment"))
                            End If
                            If clsExtended.IsDBNumberNull(dblTotalCF) > dblThreshold Then
                                gclsError.gf_ErrorHandler("The total Balance C/F is higher than Threshold for " & .Rows(intRowCount).Item("ARItem"), MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                                gf_ValidatedAREntryEntry = False
                                Exit Function
                            End If

                            Finally
                            ' Exit Function inside the Try still runs this block, so an item that
                            ' fails the threshold does not skip disposal.
                            txtCSRQualiBalBF.Dispose()
                            txtCSRNonQualiBalBF.Dispose()
                            txtAPQualiBalBF.Dispose()
                            txtAPNonQualiBalBF.Dispose()

                            txtCSRQualiHistoricalAdjustment.Dispose()
                            txtCSRNonQualiHistoricalAdjustment.Dispose()

                            txtCSRQualiAddition.Dispose()
                            txtCSRNonQualiAddition.Dispose()

                            txtCSRQualiAdjImpairment.Dispose()
                            txtCSRNonQualiAdjImpairment.Dispose()

                            txtAPQualiHistoricalAdjustment.Dispose()
                            txtAPNonQualiHistoricalAdjustment.Dispose()

                            txtAPQualiAddition.Dispose()
                            txtAPNonQualiAddition.Dispose()
                            End Try
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidatedAREntryEntry = False
        End Try
    End Function

#Region "Save "

    ''' <summary>
    ''' Saves each merged asset row through gf_SaveAREntryMain and stops at the first failure,
    ''' returning False so the caller rolls back. An entry code of "" leads gf_SaveAREntryMain to
    ''' insert, and any other value to update that entry.
    ''' </summary>
    Private Function gf_SaveAREntry(ByRef dtblAREntry As DataTable, ByRef sFiscalPeriod As String) As Boolean
        Dim numCSRQualiHistoricalAdjustment, numCSRNonQualiHistoricalAdjustment, numCSRQualiAddition, numCSRNonQualiAddition, numCSRQualiAdjImpairment, numCSRNonQualiAdjImpairment As Double
        Dim numAPQualiHistoricalAdjustment, numAPNonQualiHistoricalAdjustment, numAPQualiAddition, numAPNonQualiAddition, numAPQualiAdjImpairment, numAPNonQualiAdjImpairment As Double
        Dim strFin_AR_Item_Code, strCode, strDescription As String
        Dim intRowCount As Integer
        Dim sFin_AR_Entry_Code As String

        Try
            'Initialize Parameter
            gf_SaveAREntry = True

            With dtblAREntry
                If .Rows.Count > 0 Then
                    For intRowCount = 0 To .Rows.Count - 1
                        sFin_AR_Entry_Code = clsExtended.IsDBStrNull(.Rows(intRowCount).Item("Fin_AR_Entry_Code"))
                        strFin_AR_Item_Code = clsExtended.IsDBStrNull(.Rows(intRowCount).Item("Fin_AR_Item_Code"))
                        strCode = clsExtended.IsDBStrNull(.Rows(intRowCount).Item("ARItemCode"))
                        strDescription = clsExtended.IsDBStrNull(.Rows(intRowCount).Item("ARItem"))
                        numCSRQualiHistoricalAdjustment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("CSRQualiHistoricalAdjustment"))
                        numCSRQualiAddition = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("CSRQualiAddition"))
                        numCSRQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("CSRQualiAdjImpairment"))
                        numCSRNonQualiHistoricalAdjustment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("CSRNonQualiHistoricalAdjustment"))
                        numCSRNonQualiAddition = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("CSRNonQualiAddition"))
                        numCSRNonQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("CSRNonQualiAdjImpairment"))
                        numAPQualiHistoricalAdjustment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("APQualiHistoricalAdjustment"))
                        numAPQualiAddition = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("APQualiAddition"))
                        numAPQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("APQualiAdjImpairment"))
                        numAPNonQualiHistoricalAdjustment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("APNonQualiHistoricalAdjustment"))
                        numAPNonQualiAddition = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("APNonQualiAddition"))
                        numAPNonQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("APNonQualiAdjImpairment"))

                        If Not gf_SaveAREntryMain(sFin_AR_Entry_Code, strCode, strDescription, sFiscalPeriod, strFin_AR_Item_Code _
                          , numCSRQualiHistoricalAdjustment, numCSRQualiAddition, numCSRQualiAdjImpairment _
                          , numCSRNonQualiHistoricalAdjustment, numCSRNonQualiAddition, numCSRNonQualiAdjImpairment _
                          , numAPQualiHistoricalAdjustment, numAPQualiAddition, numAPQualiAdjImpairment _
                          , numAPNonQualiHistoricalAdjustment, numAPNonQualiAddition, numAPNonQualiAdjImpairment) Then
                            gf_SaveAREntry = False
                            Exit Function
                        End If
                    Next
                End If
            End With

        Catch ex As Exception

        End Try
    End Function

    Private Function gf_SaveAREntryMain(ByRef sFinCode As String, ByRef sCode As String, ByRef sDescription As String, ByRef sFiscalPeriod As String, ByRef sFin_AR_Item_Code As String _
                                        , ByRef numCSRQualiHistoricalAdjustment As Double, ByRef numCSRQualiAddition As Double, ByRef numCSRQualiAdjImpairment As Double _
                                         , ByRef numCSRNonQualiHistoricalAdjustment As Double, ByRef numCSRNonQualiAddition As Double, ByRef numCSRNonQualiAdjImpairment As Double _
                                         , ByRef numAPQualiHistoricalAdjustment As Double, ByRef numAPQualiAddition As Double, ByRef numAPQualiAdjImpairment As Double _
                                         , ByRef numAPNonQualiHistoricalAdjustment As Double, ByRef numAPNonQualiAddition As Double, ByRef numAPNonQualiAdjImpairment As Double) As Boolean
        ' Writes one asset entry header and then its detail rows. With no existing code the insert
        ' procedure runs and returns the new key through the output parameter; otherwise
        ' gf_DeleteRecord runs on the existing key first and the update procedure receives that
        ' key as @Fin_AR_Entry_Code. Either way pFin_AR_Trx_ReturnCode ends up holding the key
        ' that pf_SaveAREntryDetail attaches the details to.
        Dim strAction As String
        Dim pCompanyID, pFiscalYear, pFiscalMonth, pFin_AR_Item_Code, pFin_AR_Trx_ReturnCode As SqlClient.SqlParameter
        Dim strSProcedureName As String

        Try
            'Initialize Stored Procedure Name and Action to be shown in Audit Trail
            strAction = ""
            pCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            pFiscalYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            pFiscalMonth = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            pFin_AR_Item_Code = New SqlClient.SqlParameter("@Fin_AR_Item_Code", SqlDbType.Int)
            pFin_AR_Trx_ReturnCode = New SqlClient.SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            ' The same parameter variable serves both branches: an output for insert, replaced by
            ' an input carrying the existing key for update.
            If sFinCode = "" Then
                strSProcedureName = "Finproc_Trx_AR_Entry_MainInsert"
                pFin_AR_Trx_ReturnCode.Direction = ParameterDirection.Output
                pFin_AR_Trx_ReturnCode.Value = ""
                pFin_AR_Trx_ReturnCode.Value = 0
                strAction = "Insert"
            Else
                strSProcedureName = "Finproc_Trx_AR_Entry_MainUpdate"
                pFin_AR_Trx_ReturnCode = New SqlClient.SqlParameter("@Fin_AR_Entry_Code", SqlDbType.Int)
                pFin_AR_Trx_ReturnCode.Value = sFinCode

                ' A failed delete returns False at once; the rollback itself is done by
                ' gf_ImportARCAEntry.
                If Not pclsTrxAREntry.gf_DeleteRecord(sFinCode, False, "Trx_AR_Entry") Then
                    'Rollback transactions
                    gf_SaveAREntryMain = False
                    Exit Function
                End If
                strAction = "Update"
            End If

            pCompanyID.Value = gCompanyID
            pFiscalYear.Value = gCurrentYear
            pFiscalMonth.Value = sFiscalPeriod
            pFin_AR_Item_Code.Value = sFin_AR_Item_Code


            ' Each entry gets its own audit record with item code, description, year and month,
            ' logged as Insert or Update according to the branch taken.
            If clsExtended.gf_AuditTrialInsert("Trx_AR_Entry", "", "", "", "", "", sCode, sDescription, "", "", gCurrentYear, pFiscalMonth.Value, "", strAction, True) = False Then
                'Rollback transactions
                gf_SaveAREntryMain = False
                Exit Function
            End If

            ' Runs inside the transaction opened by gf_ImportARCAEntry; on insert the output
            ' parameter's Value holds the new entry key after this call.
            Call clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, strSProcedureName, pCompanyID, pFiscalYear, pFiscalMonth, pFin_AR_Item_Code, pFin_AR_Trx_ReturnCode)

            ' Details are written only after the header call, since they take their entry key from
            ' the header's parameter.
            If Not pf_SaveAREntryDetail(pFin_AR_Trx_ReturnCode.Value, numCSRQualiHistoricalAdjustment, numCSRQualiAddition, numCSRQualiAdjImpairment _
                                        , numCSRNonQualiHistoricalAdjustment, numCSRNonQualiAddition, numCSRNonQualiAdjImpairment _
                                        , numAPQualiHistoricalAdjustment, numAPQualiAddition, numAPQualiAdjImpairment _
                                        , numAPNonQualiHistoricalAdjustment, numAPNonQualiAddition, numAPNonQualiAdjImpairment) Then
                gf_SaveAREntryMain = False
                Exit Function
            End If

            gf_SaveAREntryMain = True

        Catch ex As Exception
            gf_SaveAREntryMain = False
            Call gclsError.gf_ErrorHandler(ex, True)
            gf_SaveAREntryMain = False
        End Try
    End Function

    'Save TrxAREntry Detail
    Private Function pf_SaveAREntryDetail(ByRef sFinCode As String, ByRef numCSRQualiHistoricalAdjustment As Double, ByRef numCSRQualiAddition As Double, ByRef numCSRQualiAdjImpairment As Double _
                                         , ByRef numCSRNonQualiHistoricalAdjustment As Double, ByRef numCSRNonQualiAddition As Double, ByRef numCSRNonQualiAdjImpairment As Double _
                                         , ByRef numAPQualiHistoricalAdjustment As Double, ByRef numAPQualiAddition As Double, ByRef numAPQualiAdjImpairment As Double _
                                         , ByRef numAPNonQualiHistoricalAdjustment As Double, ByRef numAPNonQualiAddition As Double, ByRef numAPNonQualiAdjImpairment As Double) As Boolean
        ' Inserts four detail rows under one entry, one for each CodeType and DataType pair: AP
        ' qualifying, AP non-qualifying, CSR qualifying and CSR non-qualifying. The same six
        ' parameter objects are reused, only their values changing between calls.
        ' gs_RetrieveAREntryPrevAmt reads these pairs back when later periods are imported.
        Dim strSProcedureName As String
        Dim pFin_AR_Entry_Code, pDataType, pCodeType, pHistoricalAdjustment, pAddition, pAdjImpairment As SqlClient.SqlParameter
        Dim intCounter As Integer

        Try
            'Initialize name of the stored procedure
            pf_SaveAREntryDetail = True
            strSProcedureName = "Finproc_Trx_AR_Entry_DetailInsert"

            pFin_AR_Entry_Code = New SqlClient.SqlParameter("@Fin_AR_Entry_Code", SqlDbType.Int)
            pDataType = New SqlClient.SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            pCodeType = New SqlClient.SqlParameter("@CodeType", SqlDbType.NVarChar, 20)
            pHistoricalAdjustment = New SqlClient.SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal)
            pAddition = New SqlClient.SqlParameter("@Addition", SqlDbType.Decimal)
            pAdjImpairment = New SqlClient.SqlParameter("@AdjImpairment", SqlDbType.Decimal)

            pFin_AR_Entry_Code.Value = sFinCode

            For intCounter = 1 To 4
                ' intCounter runs from 1 to 4 and the Select uses intCounter - 1, so the cases are
                ' 0 to 3.
                Select Case intCounter - 1
                    Case 0
                        pDataType.Value = "QUALIFYING"
                        pCodeType.Value = "AP"
                        pHistoricalAdjustment.Value = numAPQualiHistoricalAdjustment
                        pAddition.Value = numAPQualiAddition
                        pAdjImpairment.Value = numAPQualiAdjImpairment
                    Case 1
                        pDataType.Value = "NONQUALIFYING"
                        pCodeType.Value = "AP"
                        pHistoricalAdjustment.Value = numAPNonQualiHistoricalAdjustment
                        pAddition.Value = numAPNonQualiAddition
                        pAdjImpairment.Value = numAPNonQualiAdjImpairment
                    Case 2
                        pDataType.Value = "QUALIFYING"
                        pCodeType.Value = "CSR"
                        pHistoricalAdjustment.Value = numCSRQualiHistoricalAdjustment
                        pAddition.Value = numCSRQualiAddition
                        pAdjImpairment.Value = numCSRQualiAdjImpairment
                    Case 3
                        pDataType.Value = "NONQUALIFYING"
                        pCodeType.Value = "CSR"
                        pHistoricalAdjustment.Value = numCSRNonQualiHistoricalAdjustment
                        pAddition.Value = numCSRNonQualiAddition
                        pAdjImpairment.Value = numCSRNonQualiAdjImpairment
                End Select

                Call clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, strSProcedureName, pFin_AR_Entry_Code, pDataType, pCodeType, pHistoricalAdjustment, pAddition, pAdjImpairment)
            Next
        Catch ex As Exception
            ' A failure on any of the four calls returns False; rows already inserted stay until
            ' the caller rolls back.
            pf_SaveAREntryDetail = False
            Call gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' CA counterpart of gf_SaveAREntry, run after it in the same transaction; the first failing
    ''' row stops the loop and returns False.
    ''' </summary>
    Private Function gf_SaveCAEntry(ByRef dtblCAEntry As DataTable, ByRef sFiscalPeriod As String) As Boolean
        Dim numQualiHistoricalAdjustment, numNonQualiHistoricalAdjustment, numQualiAddition, numNonQualiAddition, numQualiAdjImpairment, numNonQualiAdjImpairment As Double
        Dim intRowCount As Integer
        Dim strCAItemCode, strCAItem, strFin_AR_CAItem_Code, strFin_AR_CAEntry_Code As String

        Try
            'Initialize Parameter
            gf_SaveCAEntry = True

            With dtblCAEntry
                If .Rows.Count > 0 Then
                    For intRowCount = 0 To .Rows.Count - 1
                        strFin_AR_CAEntry_Code = clsExtended.IsDBStrNull(.Rows(intRowCount).Item("Fin_AR_CAEntry_Code"))
                        strFin_AR_CAItem_Code = clsExtended.IsDBStrNull(.Rows(intRowCount).Item("Fin_AR_CAItem_Code"))
                        strCAItemCode = clsExtended.IsDBStrNull(.Rows(intRowCount).Item("CAItemCode"))
                        strCAItem = clsExtended.IsDBStrNull(.Rows(intRowCount).Item("CAItem"))
                        numQualiHistoricalAdjustment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("QualiHistoricalAdjustment"))
                        numQualiAddition = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("QualiAddition"))
                        numQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("QualiAdjImpairment"))
                        numNonQualiHistoricalAdjustment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("NonQualiHistoricalAdjustment"))
                        numNonQualiAddition = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("NonQualiAddition"))
                        numNonQualiAdjImpairment = clsExtended.IsDBNumberNull(.Rows(intRowCount).Item("NonQualiAdjImpairment"))

                        If Not gf_SaveCAEntryMain(strFin_AR_CAEntry_Code, strCAItemCode, strCAItem, sFiscalPeriod, strFin_AR_CAItem_Code _
                       , numQualiHistoricalAdjustment, numQualiAddition, numQualiAdjImpairment, numNonQualiHistoricalAdjustment, numNonQualiAddition, numNonQualiAdjImpairment) Then
                            gf_SaveCAEntry = False
                            Exit Function
                        End If
                    Next
                End If
            End With

        Catch ex As Exception

        End Try
    End Function

    Public Function gf_SaveCAEntryMain(ByRef sFinCode As String, ByRef sCode As String, ByRef sDescription As String, ByRef sFiscalPeriod As String, ByRef sFin_AR_CAItem_Code As String, ByRef numQualiHistoricalAdjustment As Double, _
    ByRef numQualiAddition As Double, ByRef numQualiAdjImpairment As Double, ByRef numNonQualiHistoricalAdjustment As Double, ByRef numNonQualiAddition As Double, ByRef numNonQualiAdjImpairment As Double) As Boolean
        ' Public CA counterpart of gf_SaveAREntryMain: insert with an output key when no entry
        ' code exists, otherwise delete through pclsTrxARCAEntry and update with the existing key,
        ' then write the two detail rows under that key.
        Dim strAction As String
        Dim pCompanyID, pFiscalYear, pFiscalMonth, pFin_AR_CAItem_Code, pFin_AR_Trx_ReturnCode As SqlClient.SqlParameter
        Dim strSProcedureName As String

        Try
            'Initialize Stored Procedure Name and Action to be shown in Audit Trail
            strAction = ""
            pCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            pFiscalYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            pFiscalMonth = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            pFin_AR_CAItem_Code = New SqlClient.SqlParameter("@Fin_AR_CAItem_Code", SqlDbType.Int)
            pFin_AR_Trx_ReturnCode = New SqlClient.SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            If sFinCode = "" Then
                strSProcedureName = "Finproc_Trx_AR_CAEntry_MainInsert"
                pFin_AR_Trx_ReturnCode.Direction = ParameterDirection.Output
                pFin_AR_Trx_ReturnCode.Value = ""
                pFin_AR_Trx_ReturnCode.Value = 0
                strAction = "Insert"
            Else
                strSProcedureName = "Finproc_Trx_AR_CAEntry_MainUpdate"
                pFin_AR_Trx_ReturnCode = New SqlClient.SqlParameter("@Fin_AR_CAEntry_Code", SqlDbType.Int)
                pFin_AR_Trx_ReturnCode.Value = sFinCode

                If Not pclsTrxARCAEntry.gf_DeleteRecord(sFinCode, False, "Trx_AR_CAEntry") Then
                    'Rollback transactions
                    gf_SaveCAEntryMain = False
                    Exit Function
                End If
                strAction = "Update"
            End If

            pCompanyID.Value = gCompanyID
            pFiscalYear.Value = gCurrentYear
            pFiscalMonth.Value = sFiscalPeriod
            pFin_AR_CAItem_Code.Value = sFin_AR_CAItem_Code

            ' Audit record for each CA entry with its code, description, year, month and Insert or
            ' Update action, written before the header procedure runs.
            If clsExtended.gf_AuditTrialInsert("Trx_AR_CAEntry", "", "", "", "", "", sCode, sDescription, "", "", gCurrentYear, pFiscalMonth.Value, "", strAction, True) = False Then
                'Rollback transactions
                gf_SaveCAEntryMain = False
                Exit Function
            End If

            Call clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, strSProcedureName, pCompanyID, pFiscalYear, pFiscalMonth, pFin_AR_CAItem_Code, pFin_AR_Trx_ReturnCode)

            ' The detail insert takes the key left in pFin_AR_Trx_ReturnCode, the new key on
            ' insert or the existing one on update.
            If Not gf_SaveCAEntryDetail(pFin_AR_Trx_ReturnCode.Value, numQualiHistoricalAdjustment, numQualiAddition, numQualiAdjImpairment _
                                        , numNonQualiHistoricalAdjustment, numNonQualiAddition, numNonQualiAdjImpairment) Then
                gf_SaveCAEntryMain = False
                Exit Function
            End If

            gf_SaveCAEntryMain = True

        Catch ex As Exception
            gf_SaveCAEntryMain = False
            Call gclsError.gf_ErrorHandler(ex, True)
            gf_SaveCAEntryMain = False
        End Try
    End Function

    'Save TrxARCAEntry Detail
    Private Function gf_SaveCAEntryDetail(ByRef sFinCode As String, ByRef numQualiHistoricalAdjustment As Double, ByRef numQualiAddition As Double, ByRef numQualiAdjImpairment As Double _
                                         , ByRef numNonQualiHistoricalAdjustment As Double, ByRef numNonQualiAddition As Double, ByRef numNonQualiAdjImpairment As Double) As Boolean
        ' Inserts two detail rows, QUALIFYING and NONQUALIFYING, with YearEndAmt set to 0 on
        ' import. gs_RetrieveCAEntryPrevAmt later sums Addition and AdjImpairment from these rows
        ' by DataType.
        Dim strSProcedureName As String
        Dim pFin_AR_CAEntry_Code, pDataType, pHistoricalAdjustment, pAddition, pAdjImpairment, pYearEndAmt As SqlClient.SqlParameter
        Dim intCounter As Integer

        Try
            'Initialize name of the stored procedure
            gf_SaveCAEntryDetail = True
            strSProcedureName = "Finproc_Trx_AR_CAEntry_DetailInsert"

            pFin_AR_CAEntry_Code = New SqlClient.SqlParameter("@Fin_AR_CAEntry_Code", SqlDbType.Int)
            pDataType = New SqlClient.SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            pHistoricalAdjustment = New SqlClient.SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal)
            pAddition = New SqlClient.SqlParameter("@Addition", SqlDbType.Decimal)
            pAdjImpairment = New SqlClient.SqlParameter("@AdjImpairment", SqlDbType.Decimal)
            pYearEndAmt = New SqlClient.SqlParameter("@YearEndAmt", SqlDbType.Decimal)

            pFin_AR_CAEntry_Code.Value = sFinCode

            For intCounter = 1 To 2
                Select Case intCounter - 1
                    Case 0
                        pDataType.Value = "QUALIFYING"
                        pHistoricalAdjustment.Value = numQualiHistoricalAdjustment
                        pAddition.Value = numQualiAddition
                        pAdjImpairment.Value = numQualiAdjImpairment
                        pYearEndAmt.Value = 0
                    Case 1
                        pDataType.Value = "NONQUALIFYING"
                        pHistoricalAdjustment.Value = numNonQualiHistoricalAdjustment
                        pAddition.Value = numNonQualiAddition
                        pAdjImpairment.Value = numNonQualiAdjImpairment
                        pYearEndAmt.Value = 0
                End Select

                Call clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, strSProcedureName, pFin_AR_CAEntry_Code, pDataType, pHistoricalAdjustment, pAddition, pAdjImpairment, pYearEndAmt)
            Next
        Catch ex As Exception
            gf_SaveCAEntryDetail = False
            Call gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

#End Region

#End Region

#Region "Export Method"

    Public Function gf_ExportTemplate(ByRef txtDefaultLoc As DrateTix.FMerge_TextBox, ByRef txtFileName As DrateTix.FMerge_TextBox, ByRef chkDefaultName As CheckBox, ByRef sFormName As String, ByRef chkIncludeData As Windows.Forms.CheckBox, ByRef chkARCAOnly As Windows.Forms.CheckBox, ByRef chkExcludeDisposal As Windows.Forms.CheckBox, ByRef cboPeriod As DrateTix.FMerge_LookUp) As Boolean
        '=========================================================
        'To export the Asset Item entry template into Excel
        '=========================================================
        Dim strExportPath As String
        ' Two routes: with neither include-data nor CA-only ticked, the blank .xlsx template from
        ' the Template folder under the startup path is copied; with either ticked, dtExportMain
        ' is filled from the database, rendered by the report and its sheet renamed. Each route
        ' ends with an Export audit record, and any failure returns False.
        Dim strFileName As String
        Dim rptInitial As Microsoft.Reporting.WinForms.ReportViewer

        Dim strRDLCName As String
        Dim strDataSetName As String
        Dim strPath As String
        Dim strTitle As String
        Dim strFilter As String
        Dim strExtension As String
        Dim strFiscalMonth As String
        Dim dlgResult As DialogResult
        Dim strTempFileName As String

        Try
            gf_ExportTemplate = True

            'Initialize Parameter
            strExportPath = txtDefaultLoc.Text.Trim
            ' Same FiscalMonth value the import uses; it names the default file and selects the
            ' period for the data export.
            strFiscalMonth = cboPeriod.Text("FiscalMonth")

            'To determine if user is key in the file name or default value
            If chkDefaultName.Checked = True Or txtFileName.Text.Trim = "" Then
                ' The default name is "FinDeferTax - AR_CA_Item_Entry_" plus the year, an
                ' underscore and the month padded to two digits, so month 3 gives "_03" while
                ' month 11 stays "11". A blank file name also takes this route even when the
                ' default box is not ticked.
                strTempFileName = strFiscalMonth

                If strTempFileName.Length = 1 Then
                    strTempFileName = String.Concat("0", strTempFileName)
                End If
                strFileName = String.Concat("FinDeferTax - AR_CA_Item_Entry_", gCurrentYear, "_", strTempFileName)
            Else
                strTempFileName = txtFileName.Text.Trim
                ' .xlsx is stripped before .xls, because the other order would leave a trailing
                ' "x". Only an extension at the end of the name is removed.
                strTempFileName = System.Text.RegularExpressions.Regex.Replace(strTempFileName, "\.xlsx$", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                strTempFileName = System.Text.RegularExpressions.Regex.Replace(strTempFileName, "\.xls$", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                strFileName = strTempFileName
            End If

            ' The extension follows the route: the copied template is .xlsx, and the report output
            ' is opened as .xls by gf_ChangeWorksheetName.
            If chkIncludeData.Checked = False And chkARCAOnly.Checked = False Then
                strExtension = "xlsx"
            Else
                strExtension = "xls"
            End If

            'To remove the Special Character from Filename
            Call clsExtended.gs_ReplaceFileNameNotAllowSpecialChar(strFileName)

            ' The check uses the cleaned name, the same one the copy or the report will write;
            ' declining the overwrite prompt stops the export with an information message.
            If File.Exists(String.Concat(strExportPath, "\", strFileName, ".", strExtension)) = True Then
                dlgResult = gclsError.gf_DialogResult("OverWriteExcel")
                If dlgResult <> Windows.Forms.DialogResult.Yes Then
                    gclsError.gf_ErrorHandler("NoOverWriteExcel", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                    gf_ExportTemplate = False
                    Exit Function
                End If
            End If

            If chkIncludeData.Checked = False And chkARCAOnly.Checked = False Then
                'Create the file from the template
                File.Copy(String.Concat(System.Windows.Forms.Application.StartupPath, "\Template\", "FinDeferTax - AR_CA_Item_Entry.xlsx"), String.Concat(strExportPath, "\", strFileName, ".", strExtension), True)

                ' File.Copy was given True to overwrite, which the prompt above has already
                ' cleared with the user.
                If Not clsExtended.gf_AuditTrialInsert(sFormName, strExportPath, String.Concat(strFileName, ".", strExtension), "", "", "", "", "", "", "", "", "", "", "Export", False) Then
                    gf_ExportTemplate = False
                    Exit Function
                End If
            Else
                'Call Function to clear the Datatable
                Call gf_ClearDatatable()

                'Call Function to get the portion of the Asset Item Entry entry template
                If Not gf_InitializeExportDataTable(strFiscalMonth, chkIncludeData, chkExcludeDisposal) Then
                    gf_ExportTemplate = False
                    Exit Function
                End If

                strTitle = ""

                'Call the report to Export the data
                rptInitial = New Microsoft.Reporting.WinForms.ReportViewer

                strRDLCName = "Rpt_AR_ARCAEntryExport.rdlc"
                strDataSetName = "DS_Temp_Rpt_QuanliyingSummary"
                strPath = "NTFSAutomation"
                strFilter = "ABC"
                ' The report renders lDSExport, whose one table is dtExportMain, under strFileName
                ' in strExportPath; the other names choose the report definition and its data set
                ' name.
                Call globalModule.gclsReport.gf_ExecuteExcel(True, rptInitial, lDSExport, strPath, strDataSetName, strRDLCName, strFileName, strFilter, strTitle, strExportPath, "")
                'Call the function to rename the worksheetname
                If Not gf_ChangeWorksheetName(strExportPath, strFileName) Then
                    gf_ExportTemplate = False
                    Exit Function
                End If

                If Not clsExtended.gf_AuditTrialInsert(sFormName, strExportPath, strFileName, "", "", "", "", "", "", "", "", "", "", "Export", False) Then
                    gf_ExportTemplate = False
                    Exit Function
                End If
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False)
            gf_ExportTemplate = False
        End Try
    End Function

    'Clear the Datatable 
    Private Sub gf_ClearDatatable()
        ' Clears rows and columns and recreates the 22 export columns in sheet order. Their
        ' captions, lowercased, are exactly the headers gf_ValidateExcelColumnName requires, so
        ' renaming or reordering a column here must be repeated there. Exceptions are swallowed.
        Try
            dtExportMain.Rows.Clear()
            dtExportMain.Columns.Clear()

            With dtExportMain
                .Columns.Add("AssetItemCode", Type.GetType("System.String")).Caption = "Asset Item Code"
                .Columns.Add("AssetItem", Type.GetType("System.String")).Caption = "Asset Item Description"
                .Columns.Add("CAItemCode", Type.GetType("System.String")).Caption = "CA Item Code"
                .Columns.Add("CAItem", Type.GetType("System.String")).Caption = "CA Item Description"

                .Columns.Add("CSRHistAdjTotal", Type.GetType("System.Decimal")).Caption = "At Cost/Valuation - Historical Adj_(Total)"
                .Columns.Add("CSRQualiHistoricalAdjustment", Type.GetType("System.Decimal")).Caption = "At Cost/Valuation - Historical Adj_(Qualifying)"
                .Columns.Add("CSRNonQualiHistoricalAdjustment", Type.GetType("System.Decimal")).Caption = "At Cost/Valuation - Historical Adj_(Non-Qualifying)"

                .Columns.Add("CSRAdditionTotal", Type.GetType("System.Decimal")).Caption = "At Cost/Valuation - Additions_(Total)"
                .Columns.Add("CSRQualiAddition", Type.GetType("System.Decimal")).Caption = "At Cost/Valuation - Additions_(Qualifying)"
                .Columns.Add("CSRNonQualiAddition", Type.GetType("System.Decimal")).Caption = "At Cost/Valuation - Additions_(Non-Qualifying)"

                .Columns.Add("CSRAdjImpairmentTotal", Type.GetType("System.Decimal")).Caption = "At Cost/Valuation - Adj/ (Impairment)_(Total)"
                .Columns.Add("CSRQualiAdjImpairment", Type.GetType("System.Decimal")).Caption = "At Cost/Valuation - Adj/ (Impairment)_(Qualifying)"
                .Columns.Add("CSRNonQualiAdjImpairment", Type.GetType("System.Decimal")).Caption = "At Cost/Valuation - Adj/ (Impairment)_(Non-Qualifying)"

                .Columns.Add("APHistAdjTotal", Type.GetType("System.Decimal")).Caption = "Acc Depn - Historical Adj_(Total)"
                .Columns.Add("APQualiHistoricalAdjustment", Type.GetType("System.Decimal")).Caption = "Acc Depn - Historical Adj_(Qualifying)"
                .Columns.Add("APNonQualiHistoricalAdjustment", Type.GetType("System.Decimal")).Caption = "Acc Depn - Historical Adj_(Non-Qualifying)"

                .Columns.Add("APAdditionTotal", Type.GetType("System.Decimal")).Caption = "Acc Depn - Additions_(Total)"
                .Columns.Add("APQualiAddition", Type.GetType("System.Decimal")).Caption = "Acc Depn - Additions_(Qualifying)"
                .Columns.Add("APNonQualiAddition", Type.GetType("System.Decimal")).Caption = "Acc Depn - Additions_(Non-Qualifying)"

                ' No total or qualifying accumulated-depreciation impairment column exists, which
                ' is why the import fills that field with zero.
                .Columns.Add("APNonQualiAdjImpairment", Type.GetType("System.Decimal")).Caption = "Acc Depn - Adj/ (Impairment)_(Non-Qualifying)"
                .Columns.Add("ExpenditureHistAdj", Type.GetType("System.Decimal")).Caption = "Qualifying Expenditure Historical Adj"
                .Columns.Add("ResidualHistAdj", Type.GetType("System.Decimal")).Caption = "Residual Expenditure Historical Adj"
            End With

        Catch ex As Exception

        End Try
    End Sub

    'Retrieve the data for export
    Private Function gf_InitializeExportDataTable(ByRef sFiscalMonth As String, ByRef chkIncludeData As Windows.Forms.CheckBox, ByRef chkExcludeDisposal As Windows.Forms.CheckBox) As Boolean
        ' Calls Movement_AR_ARCAEntryExportRetrieve for the company, current year and chosen
        ' month, passing the include-data and exclude-disposal ticks as bits, and copies each
        ' returned row column by column into dtExportMain. The result set must carry every column
        ' named here, or the copy throws and the Catch returns False. No rows leaves the table
        ' empty and still returns True.
        Dim lintRow As Integer
        Dim lds As DataSet
        Dim pCompanyID, pYear, pPeriod, pIncludeData, pExcludeDisposal As SqlClient.SqlParameter
        Dim strSProcedureName As String
        Dim drNew As DataRow

        Try
            gf_InitializeExportDataTable = True

            'Initialize Parameter
            lds = New DataSet

            pCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            pYear = New SqlClient.SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            pPeriod = New SqlClient.SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            pIncludeData = New SqlClient.SqlParameter("@IncludeData", SqlDbType.Bit)
            pExcludeDisposal = New SqlClient.SqlParameter("@ExcludeDisposal", SqlDbType.Bit)
            strSProcedureName = "Movement_AR_ARCAEntryExportRetrieve"

            pCompanyID.Value = gCompanyID
            pYear.Value = gCurrentYear
            pPeriod.Value = sFiscalMonth
            ' Checkbox states go straight into bit parameters, so the stored procedure decides
            ' what including data and excluding disposals mean for the rows returned.
            pIncludeData.Value = chkIncludeData.Checked
            pExcludeDisposal.Value = chkExcludeDisposal.Checked

            lds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, strSProcedureName, pCompanyID, pYear, pPeriod, pIncludeData, pExcludeDisposal)

            With lds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For lintRow = 0 To .Rows.Count - 1
                                drNew = dtExportMain.NewRow
                                drNew.Item("AssetItemCode") = .Rows(lintRow).Item("AssetItemCode")
                                drNew.Item("AssetItem") = .Rows(lintRow).Item("AssetItem")
                                drNew.Item("CAItemCode") = .Rows(lintRow).Item("CAItemCode")
                                drNew.Item("CAItem") = .Rows(lintRow).Item("CAItem")

                                drNew.Item("CSRHistAdjTotal") = .Rows(lintRow).Item("CSRHistAdjTotal")
                                drNew.Item("CSRQualiHistoricalAdjustment") = .Rows(lintRow).Item("CSRQualiHistoricalAdjustment")
                                drNew.Item("CSRNonQualiHistoricalAdjustment") = .Rows(lintRow).Item("CSRNonQualiHistoricalAdjustment")

                                drNew.Item("CSRAdditionTotal") = .Rows(lintRow).Item("CSRAdditionTotal")
                                drNew.Item("CSRQualiAddition") = .Rows(lintRow).Item("CSRQualiAddition")
                                drNew.Item("CSRNonQualiAddition") = .Rows(lintRow).Item("CSRNonQualiAddition")


                                drNew.Item("CSRAdjImpairmentTotal") = .Rows(lintRow).Item("CSRAdjImpairmentTotal")
                                drNew.Item("CSRQualiAdjImpairment") = .Rows(lintRow).Item("CSRQualiAdjImpairment")
                                drNew.Item("CSRNonQualiAdjImpairment") = .Rows(lintRow).Item("CSRNonQualiAdjImpairment")

                                drNew.Item("APHistAdjTotal") = .Rows(lintRow).Item("APHistAdjTotal")
                                drNew.Item("APQualiHistoricalAdjustment") = .Rows(lintRow).Item("APQualiHistoricalAdjustment")
                                drNew.Item("APNonQualiHistoricalAdjustment") = .Rows(lintRow).Item("APNonQualiHistoricalAdjustment")

                                drNew.Item("APAdditionTotal") = .Rows(lintRow).Item("APAdditionTotal")
                                drNew.Item("APQualiAddition") = .Rows(lintRow).Item("APQualiAddition")
                                drNew.Item("APNonQualiAddition") = .Rows(lintRow).Item("APNonQualiAddition")
                                drNew.Item("APNonQualiAdjImpairment") = .Rows(lintRow).Item("APNonQualiAdjImpairment")

                                drNew.Item("ExpenditureHistAdj") = .Rows(lintRow).Item("ExpenditureHistAdj")
                                drNew.Item("ResidualHistAdj") = .Rows(lintRow).Item("ResidualHistAdj")
                                dtExportMain.Rows.Add(drNew)
                            Next
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_InitializeExportDataTable = False
        End Try
    End Function

    'Function to change the default worksheet name to exported module name 
    Private Function gf_ChangeWorksheetName(ByRef strExportPath As String, ByRef strFileName As String) As Boolean
        ' Opens the freshly rendered .xls in a new Excel instance, renames the report's sheet to
        ' AR_Item_Entry so the import can find it, colours the tab and the four item header cells,
        ' turns gridlines on for every sheet, freezes panes at E2 and saves. Returns True only
        ' after the save; an exception kills Excel and leaves the default False.
        Dim objExcel As Excel.Application = New Excel.ApplicationClass
        Dim objWorkBook As Excel.Workbook
        Dim objWorkSheet, objExportWorkSheet As Excel.Worksheet

        Try
            objWorkBook = objExcel.Workbooks.Open(String.Concat(strExportPath, "\", strFileName, ".xls"))

            ' The sheet is found by the report's own name, so a report that produces another sheet
            ' name makes this line throw.
            objExportWorkSheet = objWorkBook.Sheets.Item("Rpt_AR_ARCAEntryExport")

            With objExportWorkSheet
                .Name = strAREntryWsName
                .Tab.ColorIndex = 6
                .Range("A1").Interior.ColorIndex = 40
                .Range("B1").Interior.ColorIndex = 40
                .Range("C1").Interior.ColorIndex = 40
                .Range("D1").Interior.ColorIndex = 40
            End With

            'To display the gridlines on every worksheet
            For Each objWorkSheet In objWorkBook.Worksheets
                ' DisplayGridlines belongs to the active window, so each sheet is activated in
                ' turn before the setting is applied to it.
                objWorkSheet.Activate()
                objExcel.ActiveWindow.DisplayGridlines = True
            Next

            ' E2 keeps the header row and columns A to D, the item codes and descriptions, in view
            ' while scrolling.
            pclsTARAutomationARItem.gf_FreezePanel("E2", objExportWorkSheet, objExcel, objWorkBook)

            objExportWorkSheet.Select()
            ' Alerts are turned off before saving so the save completes without waiting on a
            ' prompt.
            objExcel.DisplayAlerts = False
            objWorkBook.Save()

            Call clsExtended.gf_KillExcelProcess(objExcel, objWorkBook)
            gf_ChangeWorksheetName = True
        Catch ex As Exception
            objExcel.DisplayAlerts = False
            Call clsExtended.gf_KillExcelProcess(objExcel, objWorkBook)
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

#End Region


End Class
