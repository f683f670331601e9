' Imports a chart-of-accounts mapping for the current company from the "COA" worksheet of an Excel
' workbook, and exports the current mapping as a template workbook with lookup sheets.
' gf_ImportCOAMapping drives the import. It confirms the worksheet through Excel interop, reads it
' into a DataSet and checks the headers. It then runs a format pass (pf_ImportCOAExcelValidation)
' and a lookup pass (gf_ValidatedImportCOAExcel) that fills two DataTables, and saves both inside
' one transaction, new expense codes first so their ids can be back-filled into the mapping rows.
' Cell errors from either pass go into an error table that is written back to the workbook as a
' separate worksheet. gf_ExportTemplate loads eight result sets into the class-level lDSExport,
' renders them to an .xls file, then renames and formats the eight sheets; the column captions it
' writes are the same headers the import checks.
Imports DralaNorWizard
Imports System.Windows.Forms
Imports DrateTix
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Office.Interop

Public Class clsTARAutomationMapping
    Inherits clsData
    ''' <summary>
    ''' Shared helper used for the error table layout, last-row detection, error worksheet export
    ''' and deletion, the Excel data connection, cell-level error logging and freezing panes; one
    ''' instance serves every method in this class.
    ''' </summary>
    Dim pclsTARAutomationARItem As New clsTARAutomationARItem

    ''' <summary>
    ''' Layout key handed to gf_BuildDatatable so the error table gets the columns that
    ''' ps_ImportExcelValidation and gf_ExportErrorWorkSheet expect.
    ''' </summary>
    Dim strDataTableTypeError As String = "Error"
    ''' <summary>
    ''' Name of the worksheet that lists cell errors; it is removed from the workbook before each
    ''' import and rewritten when a validation pass fails, and the failure message quotes this same
    ''' name.
    ''' </summary>
    Dim strErrorWsNme As String = "ErrorList"
    ''' <summary>
    ''' The import looks for this sheet name ignoring case, and the export renames the first
    ''' rendered sheet to it, so the two stay in step only while both use this field.
    ''' </summary>
    Dim strAddCOAWsName As String = "COA"
    ''' <summary>
    ''' Names given to the seven lookup sheets of the exported template, in the same order as result
    ''' sets two to eight of the retrieve procedure; the import never reads these sheets.
    ''' </summary>
    Dim strAccTypeWsName As String = "AccType_List"
    Dim strAccWsName As String = "AccCate_List"
    Dim strIncExpWsName As String = "IncExp_List"
    Dim strSysAccWsName As String = "SysAccCate_List"
    Dim strBizSourceWsName As String = "BizSource_List"
    Dim strLocWsName As String = "Loc_List"
    Dim strDepartWsName As String = "Depart_List"

    ''' <summary>
    ''' Report data source for the export. It lives at class level, so each export clears and
    ''' rebuilds its tables rather than creating new ones, and the report receives this same DataSet
    ''' object.
    ''' </summary>
    Dim lDSExport As New DataSet("DsExport")
    ''' <summary>
    ''' Each table is created and added to lDSExport when the field is initialised, so the table
    ''' name given here is the one the export copy step and the report refer to.
    ''' </summary>
    Dim dtExportMain As DataTable = lDSExport.Tables.Add("dtExportMain")
    Dim dtExportAccType As DataTable = lDSExport.Tables.Add("dtExportAccType")
    Dim dtExportAcc As DataTable = lDSExport.Tables.Add("dtExportAcc")
    Dim dtExportIncExp As DataTable = lDSExport.Tables.Add("dtExportIncExp")
    Dim dtExportSysAcc As DataTable = lDSExport.Tables.Add("dtExportSysAcc")
    Dim dtExportBizSource As DataTable = lDSExport.Tables.Add("dtExportBizSource")
    Dim dtExportLoc As DataTable = lDSExport.Tables.Add("dtExportLoc")
    Dim dtExportDepart As DataTable = lDSExport.Tables.Add("dtExportDepart")

#Region "Standard Functions"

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

    ''' <summary>
    ''' Checks the form inputs in a fixed order and stops at the first failure, attaching the
    ''' message to the offending control through ErrorProvider. blnImport selects the mode: export
    ''' needs a file name unless the default-name box is ticked, import needs an existing AR profile
    ''' instead. Returns False on the first failure or on any exception.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
                                 ByRef txtDefaultLoc As DrateTix.FMerge_TextBox, ByRef blnImport As Boolean, _
                                     ByRef chkDefaultName As System.Windows.Forms.CheckBox, ByRef txtFileName As DrateTix.FMerge_TextBox) As Boolean
        Try
            gf_Validate = True
            ' Clearing first removes marks left by an earlier call, so only the error found now is
            ' shown.
            ErrorProvider.Clear()

            If txtDefaultLoc.Text.Trim = "" Then
                ErrorProvider.SetError(txtDefaultLoc, clsError.resourcesError.GetString("LocationBlank"))
                gf_Validate = False
                Exit Function
            End If

            If blnImport = False Then
                ' In export mode an empty name is allowed when chkDefaultName is ticked, because
                ' gf_ExportTemplate then supplies a fixed default name.
                If chkDefaultName.Checked = False And txtFileName.Text.Trim = "" Then
                    ErrorProvider.SetError(txtFileName, clsError.resourcesError.GetString("InvalidFileName"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            If blnImport = True Then
                ' An AR profile must exist before import, because gf_ValidatedImportCOAExcel takes
                ' the default business source, location and department codes from it. The message
                ' is attached to the file-name box, since the check has no control of its own.
                If clsExtended.gf_DetermineIsARProfileExists() = False Then
                    ErrorProvider.SetError(txtFileName, clsError.resourcesError.GetString("NoARProfile"))
                    gf_Validate = False
                    Exit Function
                End If
            End If
        Catch ex As Exception
            gf_Validate = False
            gclsError.gf_ErrorHandler(ex, False)
        End Try

    End Function

#End Region

#Region "Import Functions"

    ''' <summary>
    ''' Runs the whole import and returns True only when the mapping is committed. The order is:
    ''' check the workbook through interop, read it through a data connection, check the headers,
    ''' run the format pass, run the lookup pass, then begin the transaction and write the audit
    ''' entry, the new expense codes and the mapping rows. Every failure resets the progress bar,
    ''' shows a message and returns False; failures after the transaction begins also roll it back.
    ''' </summary>
    Public Function gf_ImportCOAMapping(ByRef txtDefaultLoc As DrateTix.FMerge_TextBox, ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
                                        ByRef ProgressBar As System.Windows.Forms.ProgressBar, ByRef sFormName As String) As Boolean

        Dim xlsExcel As Excel.Application = Nothing
        Dim xlsWorkBook As Excel.Workbook = Nothing
        Dim xlsWorkSheet As Excel.Worksheet = Nothing

        Try
            gf_ImportCOAMapping = True

            Dim blnValid As Boolean = True
            Dim blnCOAMappingWsExist As Boolean = False
            '---retrieve value from excel---
            Dim lDSExcel As New DataSet
            Dim dtblError As New DataTable
            Dim dtblCOAMapping As New DataTable
            Dim dtblAccCode As New DataTable
            Dim lLastRow As Integer
            Dim sFileLocationNFilename As Object
            Dim strMessageCOA As String

            ' The path is held as an Object because the helper calls below take it in that form;
            ' CStr is applied again where Workbooks.Open needs a string.
            sFileLocationNFilename = CStr(txtDefaultLoc.Text).Trim

            ' The steps add 10, 5, 30, 35, 2 and 5, which reaches 87. The bar is then set straight
            ' to 100 on commit, so the increments only show progress between stages.
            ProgressBar.Maximum = 100
            ProgressBar.Value = 0
            dtblError.Rows.Clear()
            dtblError.Columns.Clear()
            ' Columns are cleared before the helper builds the layout, so adding columns cannot
            ' collide with any existing ones.
            pclsTARAutomationARItem.gf_BuildDatatable(dtblError, strDataTableTypeError)

            ' dtblCOAMapping receives the accepted mapping rows and dtblAccCode the new expense
            ' codes; both start empty and are filled by the lookup pass.
            gf_BuildImportDataTable(dtblCOAMapping, dtblAccCode)

            xlsExcel = New Excel.Application
            ' Turning off alerts and remote requests stops Excel from raising dialogs or taking
            ' outside requests while it is driven from code.
            xlsExcel.DisplayAlerts = False
            xlsExcel.IgnoreRemoteRequests = True
            xlsWorkBook = xlsExcel.Workbooks.Open(CStr(sFileLocationNFilename))

            ' The loop variable is used again after the loop. Exit For leaves it on the matching
            ' sheet, so gf_FindLastRow below works on the COA sheet. The match ignores case, so
            ' "coa" or "Coa" also passes.
            For Each xlsWorkSheet In xlsWorkBook.Worksheets
                If xlsWorkSheet.Name.ToLower = strAddCOAWsName.ToLower Then
                    blnCOAMappingWsExist = True
                    Exit For
                End If
            Next

            If blnCOAMappingWsExist = False Then
                gclsError.gf_ErrorHandler("InvalidIncorrectFile", _
                                             MessageBoxButtons.OK, _
                                             MessageBoxIcon.Error, True)
                ' Every exit path that opened Excel closes it through gf_KillExcelProcess, so no
                ' Excel instance is left running.
                clsExtended.gf_KillExcelProcess(xlsExcel, xlsWorkBook)
                gf_ImportCOAMapping = False
                Exit Function
            End If

            ' A result of 0 is treated as a sheet with no data, and any other result is passed on
            ' to the data connection as the row limit to read.
            lLastRow = pclsTARAutomationARItem.gf_FindLastRow(xlsExcel, xlsWorkBook, xlsWorkSheet, strAddCOAWsName)

            If lLastRow = 0 Then
                'no record found
                gclsError.gf_ErrorHandler("NoData", _
                                         MessageBoxButtons.OK, _
                                         MessageBoxIcon.Error, True)
                gf_ImportCOAMapping = False
                clsExtended.gf_KillExcelProcess(xlsExcel, xlsWorkBook)
                Exit Function
            End If

            ' Any error sheet left by an earlier failed import is removed before Excel is closed.
            ' Excel is closed here because the data is then read through a separate connection,
            ' not through interop.
            pclsTARAutomationARItem.gf_DeleteErrorWs(xlsExcel, xlsWorkBook, xlsWorkSheet, sFileLocationNFilename, strErrorWsNme)
            clsExtended.gf_KillExcelProcess(xlsExcel, xlsWorkBook)
            xlsExcel = Nothing

            ProgressBar.Increment(10)
            ' DoEvents lets the form repaint the bar. Next the sheet is read through
            ' gf_ExcelConnection, which addresses it by name plus a trailing "$" and limits the
            ' read to lLastRow; if that call returns False the import ends in the Else branch
            ' below without a message of its own.
            Application.DoEvents()

            '================= New Excel import way =========================
            If pclsTARAutomationARItem.gf_ExcelConnection(sFileLocationNFilename, strAddCOAWsName & "$", lDSExcel, lLastRow, "I") = True Then
                '----------------------- Validate worksheet Headers ------------------------
                If gf_ValidateExcelColumnName(lDSExcel) = False Then
                    ' Wrong headers reject the whole file before any row is checked, because later
                    ' code reads cells by the column names that gf_ValidateExcelColumnName assigns
                    ' only when each header matches.
                    gclsError.gf_ErrorHandler("InvalidIncorrectFile", _
                                             MessageBoxButtons.OK, _
                                             MessageBoxIcon.Error, True)
                    ProgressBar.Value = 0
                    gf_ImportCOAMapping = False
                    Exit Function
                End If

                ProgressBar.Increment(5)
                Application.DoEvents()

                '----------------- Excel Data Validation Start Here -------------------------
                If pf_ImportCOAExcelValidation(lDSExcel, dtblError) = False Then
                    ' The format pass records every failing row, so the error sheet written here
                    ' lists all format problems at once, not only the first.
                    pclsTARAutomationARItem.gf_ExportErrorWorkSheet(sFileLocationNFilename, dtblError, _
                                                            strAddCOAWsName, strErrorWsNme, False)
                    gclsError.gf_ErrorHandler("Import failed. One or more cells contain error." & vbCrLf & vbCrLf & "(Note: Please refer to """ & strErrorWsNme & """ worksheet for list of cells with errors.)", _
                                                 MessageBoxButtons.OK, _
                                                 MessageBoxIcon.Error, False)
                    ProgressBar.Value = 0
                    gf_ImportCOAMapping = False
                    Exit Function
                End If
                '----------------- Excel Data Validation End Here -------------------------

                ProgressBar.Increment(30)
                Application.DoEvents()

                ' Clearing the rows keeps format errors out of this pass's report. It is only
                ' reached when the format pass logged nothing, so the error sheet written below
                ' holds lookup errors alone.
                dtblError.Rows.Clear()
                ' Besides validating, this call fills dtblCOAMapping and dtblAccCode; on success
                ' those tables are the data the save steps write.
                If gf_ValidatedImportCOAExcel(lDSExcel, dtblError, dtblCOAMapping, dtblAccCode, strAddCOAWsName) = False Then
                    pclsTARAutomationARItem.gf_ExportErrorWorkSheet(sFileLocationNFilename, dtblError, _
                                                       strAddCOAWsName, strErrorWsNme, False)
                    gclsError.gf_ErrorHandler("Import failed. One or more cells contain error." & vbCrLf & vbCrLf & "(Note: Please refer to """ & strErrorWsNme & """ worksheet for list of cells with errors.)", _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Error, False)
                    ProgressBar.Value = 0
                    gf_ImportCOAMapping = False
                    Exit Function
                End If

                ProgressBar.Increment(35)
                Application.DoEvents()

                ' Both tables empty means no row passed the lookup pass, so nothing is written and
                ' no transaction is opened.
                If dtblCOAMapping.Rows.Count = 0 And dtblAccCode.Rows.Count = 0 Then
                    '----------------No Records or new Records found to be imported-------------------
                    ProgressBar.Value = 0
                    gclsError.gf_ErrorHandler("NoNewRecordImport", _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Error, True)
                    gf_ImportCOAMapping = False
                    Exit Function
                End If

                ProgressBar.Increment(2)
                Application.DoEvents()

                ' The audit entry, the expense codes and the mapping rows are written in one
                ' transaction, so a failure in any of them rolls back all three.
                clsConnection.gf_BeginTrans()

                strMessageCOA = "Import"
                ' The audit entry records the form name, the file path and the action "Import".
                ' The final True argument is passed as-is; its effect is not visible here.
                If clsExtended.gf_AuditTrialInsert(sFormName, sFileLocationNFilename, "", "", "", "", "", "", "", "", "", "", "", strMessageCOA, True) = False Then
                    gclsError.gf_ErrorHandler("Import failed.", _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Error, False)
                    ProgressBar.Value = 0
                    clsConnection.gf_RollbackTrans()
                    gf_ImportCOAMapping = False
                    Exit Function
                End If

                ' Expense codes must be saved first. gf_SaveAccCode writes each new code's
                ' returned id into the mapping rows that refer to it, and gf_SaveCOAMapping then
                ' sends those ids.
                If gf_SaveAccCode(dtblAccCode, dtblCOAMapping) = False Then
                    ProgressBar.Value = 0
                    clsConnection.gf_RollbackTrans()
                    gf_ImportCOAMapping = False
                    Exit Function
                End If

                ProgressBar.Increment(5)
                Application.DoEvents()

                ' This replaces the company's whole mapping with the rows read from the file,
                ' because gf_SaveCOAMapping deletes the existing mapping before inserting.
                If gf_SaveCOAMapping(dtblCOAMapping) = False Then
                    ProgressBar.Value = 0
                    clsConnection.gf_RollbackTrans()
                    gf_ImportCOAMapping = False
                    Exit Function
                End If

                ' Committing is the last database step; up to here every failure path has rolled
                ' the work back.
                clsConnection.gf_CommitTrans()
                ProgressBar.Value = 100

                Application.DoEvents()
            Else
                ' Reached when the data connection could not read the sheet; no extra message is
                ' shown here.
                gf_ImportCOAMapping = False
                Exit Function
            End If

        Catch ex As Exception
            ' xlsExcel is set to Nothing once interop work ends, so this clean-up only runs for
            ' exceptions raised while the workbook was still open.
            If xlsExcel IsNot Nothing Then
                xlsExcel.DisplayAlerts = False
                clsExtended.gf_KillExcelProcess(xlsExcel, xlsWorkBook)
            End If
            gclsError.gf_ErrorHandler(ex.Message, _
                                       MessageBoxButtons.OK, _
                                       MessageBoxIcon.Error, True)
            gf_ImportCOAMapping = False
        End Try
    End Function

    ''' <summary>
    ''' Defines the two working tables filled by gf_ValidatedImportCOAExcel and read by the save
    ''' methods. Fin_AR_AccCode holds an existing or newly returned expense-code id, while AccCode
    ''' holds the code text used to back-fill that id; DataType in dtblAccCode stores the account
    ''' category the new code was first met with.
    ''' </summary>
    Private Sub gf_BuildImportDataTable(ByRef dtblCOAMapping As DataTable, ByRef dtblAccCode As DataTable)
        With dtblCOAMapping
            .Columns.Add("Code", GetType(String))
            .Columns.Add("Description", GetType(String))
            .Columns.Add("AccType", GetType(String))
            .Columns.Add("AccCat", GetType(String))
            .Columns.Add("Fin_AR_AccCode", GetType(String))
            .Columns.Add("AccCode", GetType(String))
            .Columns.Add("Fin_AR_BizSource_Code", GetType(String))
            .Columns.Add("Fin_AR_Location_Code", GetType(String))
            .Columns.Add("Fin_AR_Department_Code", GetType(String))
        End With

        With dtblAccCode
            .Columns.Add("Code", GetType(String))
            .Columns.Add("Description", GetType(String))
            .Columns.Add("DataType", GetType(String))
        End With
    End Sub

    ''' <summary>
    ''' Validate if Excel file contain correct information and acceptable to import
    ''' </summary>
    ''' <param name="lExcelDataset">Result return as Dataset from import Excel file</param>
    ''' <returns>
    ''' true - All information in Excel can be acceptable and with correct column position and column name
    ''' Else - return as false
    ''' </returns>
    ''' <remarks></remarks>
    Private Function gf_ValidateExcelColumnName(ByRef lExcelDataset As DataSet) As Boolean
        ' Checks the nine header captions in a fixed order, TB Code through Department, and
        ' renames each matching column to the internal name later methods use. Every header is
        ' checked even after one fails. A sheet with fewer than nine columns throws on the index
        ' and ends in the catch with False.
        Try
            gf_ValidateExcelColumnName = True

            With lExcelDataset
                ' With no tables or no rows the check passes without renaming; the format pass
                ' then reports no data before any renamed column is read.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Captions are compared in lower case, so "TB CODE" or "Tb Code" also
                            ' match. They equal the captions gf_ClearDatatable gives the exported
                            ' template, so an unchanged template passes.
                            If .Columns(0).Caption.ToString.ToLower <> "tb code" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(0).ColumnName = "Code"
                            End If

                            If .Columns(1).Caption.ToString.ToLower <> "tb description" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(1).ColumnName = "Description"
                            End If

                            If .Columns(2).Caption.ToString.ToLower <> "acc type" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(2).ColumnName = "AccType"
                            End If

                            If .Columns(3).Caption.ToString.ToLower <> "acc category" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(3).ColumnName = "AccCat"
                            End If

                            If .Columns(4).Caption.ToString.ToLower <> "exp code" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(4).ColumnName = "ExpCode"
                            End If

                            If .Columns(5).Caption.ToString.ToLower <> "exp description" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(5).ColumnName = "ExpDesc"
                            End If

                            If .Columns(6).Caption.ToString.ToLower <> "business source" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(6).ColumnName = "BizSource"
                            End If

                            If .Columns(7).Caption.ToString.ToLower <> "location" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(7).ColumnName = "Location"
                            End If

                            If .Columns(8).Caption.ToString.ToLower <> "department" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(8).ColumnName = "Department"
                            End If

                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gf_ValidateExcelColumnName = False
        End Try
    End Function

    ''' <summary>
    ''' First pass: checks each row's format alone, with no database lookups. It returns False if
    ''' any row fails and logs one entry per failing row, giving the column letter, the 1-based row
    ''' number, a message code and a text argument. For example, a row 3 whose code is 21 characters
    ''' long logs column "A", row 3, code "2" and "twenty (20)".
    ''' </summary>
    Private Function pf_ImportCOAExcelValidation(ByRef lExcelDataset As DataSet, ByRef tblErrorLog As DataTable) As Boolean
        Try
            pf_ImportCOAExcelValidation = True

            With lExcelDataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        ' Headers can pass with zero rows, so the no-data case is reported here,
                        ' and no error sheet is written for it.
                        If .Rows.Count = 0 Then
                            'No data found
                            gclsError.gf_ErrorHandler("NoData", _
                                                         MessageBoxButtons.OK, _
                                                         MessageBoxIcon.Error, True)
                            pf_ImportCOAExcelValidation = False
                            Exit Function
                        End If
                        Dim strCodeFC As String
                        Dim strDescFC As String

                        Dim blnValid As Boolean
                        ' blnValid is reset for each row, and each check below runs only while it
                        ' is still True. So a row reports only its first failure, in the order
                        ' code, description, account type.
                        For iCounter As Integer = 0 To .Rows.Count - 1
                            blnValid = True

                            '-------Code-------
                            If clsExtended.IsDBStrNull(.Rows(iCounter)("Code")).Length = 0 Then
                                ' Checks the TB Code: blank, then longer than 20 characters, then
                                ' starting with a space, then containing a space anywhere. A
                                ' leading space is caught by the earlier check, so it gets its own
                                ' message code, "4", not the general space code, "9".
                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "A", iCounter + 1, "0", "TB Code", "", "")
                                pf_ImportCOAExcelValidation = False
                                blnValid = False
                            End If

                            If blnValid = True Then
                                If clsExtended.IsDBStrNull(.Rows(iCounter)("Code")) <> "" Then
                                    If clsExtended.IsDBStrNull(.Rows(iCounter)("Code")).Length > 20 Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "A", iCounter + 1, "2", "twenty (20)", "", "")
                                        pf_ImportCOAExcelValidation = False
                                        blnValid = False
                                    End If

                                    If blnValid = True Then
                                        If clsExtended.IsDBStrNull(.Rows(iCounter)("Code")).Length > 0 Then
                                            ' The first character is read from the raw cell text
                                            ' through ToString. For example " 1000" fails here
                                            ' while "10 00" passes this check and fails the
                                            ' Contains test below.
                                            strCodeFC = .Rows(iCounter)("Code").ToString.Substring(0, 1)
                                            If strCodeFC = " " Then
                                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "A", iCounter + 1, "4", "TB Code", "", "")
                                                pf_ImportCOAExcelValidation = False
                                                blnValid = False
                                            Else
                                                Dim strCode As String
                                                strCode = .Rows(iCounter)("Code").ToString
                                                If strCode.Contains(" ") Then
                                                    pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "A", iCounter + 1, "9", clsError.resourcesError.GetString("CodeWithSpace"), "", "")
                                                    pf_ImportCOAExcelValidation = False
                                                    blnValid = False
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                            '-------Description--------
                            If blnValid = True Then
                                ' The description gets the same blank, 100-character and
                                ' leading-space checks as the code, but spaces inside the text are
                                ' allowed.
                                If clsExtended.IsDBStrNull(.Rows(iCounter)("Description")).Length = 0 Then
                                    pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "B", iCounter + 1, "0", "TB Description", "", "")
                                    pf_ImportCOAExcelValidation = False
                                    blnValid = False
                                End If
                            End If

                            If blnValid = True Then
                                If clsExtended.IsDBStrNull(.Rows(iCounter)("Description")) <> "" Then
                                    If clsExtended.IsDBStrNull(.Rows(iCounter)("Description")).Length > 100 Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "B", iCounter + 1, "2", "hundred (100)", "", "")
                                        pf_ImportCOAExcelValidation = False
                                        blnValid = False
                                    End If
                                End If
                            End If

                            If blnValid = True Then
                                If clsExtended.IsDBStrNull(.Rows(iCounter)("Description")).Length > 0 Then
                                    strDescFC = .Rows(iCounter)("Description").ToString.Substring(0, 1)
                                    If strDescFC = " " Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "B", iCounter + 1, "4", "TB Description", "", "")
                                        pf_ImportCOAExcelValidation = False
                                        blnValid = False
                                    End If
                                End If
                            End If

                            ' Only a blank account type is checked here; whether the value exists
                            ' is decided by gf_ValidatedAccType in the lookup pass.
                            If blnValid = True Then
                                If clsExtended.IsDBStrNull(.Rows(iCounter)("AccType")).Length = 0 Then
                                    pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "C", iCounter + 1, "0", "Acc Type", "", "")
                                    pf_ImportCOAExcelValidation = False
                                    blnValid = False
                                End If
                            End If
                        Next


                    End With
                End If
            End With
        Catch ex As Exception
            pf_ImportCOAExcelValidation = False
        End Try
    End Function

    ''' <summary>
    ''' Second pass: resolves each row against the database and the company's AR profile, and builds
    ''' the rows to save. A row is added to dtblCOAMapping only when every check passes. New expense
    ''' codes go into dtblAccCode once each, and the save steps later read both tables. As in the
    ''' format pass, each row logs at most one error, and the pass continues through all rows.
    ''' </summary>
    Private Function gf_ValidatedImportCOAExcel(ByRef lExcelDataset As DataSet, ByRef tblErrorLog As DataTable, _
                                              ByRef dtblCOAMapping As DataTable, ByRef dtblAccCode As DataTable, _
                                              ByRef sOriWorksheetName As String) As Boolean
        Try
            gf_ValidatedImportCOAExcel = True

            Dim lDataSet As DataSet
            Dim sqlParam As SqlParameter
            Dim sTBCat As String
            Dim sTBCatCode As String
            Dim sTBSubCatCode As String
            Dim sStoredProcedure As String

            sTBCatCode = ""
            sTBSubCatCode = ""
            sTBCat = ""

            ' Reads the AR profile first so blank business source, location or department cells
            ' can default to the profile's codes. If the profile returns no row, the defaults stay
            ' empty strings.
            sqlParam = New SqlParameter("@CompanyID", SqlDbType.Int)
            sStoredProcedure = "Finproc_M_AR_ProfileSelect"
            sqlParam.Value = gCompanyID
            lDataSet = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, _
                                                        sStoredProcedure, sqlParam)
            With lDataSet
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            With .Rows(0)
                                ' Values go through clsExtended.IsDBNumberNull before being kept
                                ' as strings, and are copied unchanged into mapping rows whose
                                ' cells are blank.
                                sTBCatCode = clsExtended.IsDBNumberNull(.Item("Fin_AR_BizSource_Code"))
                                sTBSubCatCode = clsExtended.IsDBNumberNull(.Item("Fin_AR_Location_Code"))
                                sTBCat = clsExtended.IsDBNumberNull(.Item("Fin_AR_Department_Code"))
                            End With
                        End If
                    End With
                End If
            End With

            With lExcelDataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        Dim Validate As Boolean
                        Dim sTBCode As String
                        Dim sTBDesc As String

                        Dim sTBAccTypeCode As String
                        Dim sTBAccCatCode As String

                        Dim strStatus As String

                        Dim sFin_AR_AccCode As String

                        Dim sFin_AR_BizSource_Code As String
                        Dim sFin_AR_Location_Code As String
                        Dim sFin_AR_Department_Code As String

                        ''''----validation starts here===================================================

                        If .Rows.Count > 0 Then
                            For iCount As Integer = 0 To .Rows.Count - 1
                                Validate = True
                                ' Trim on the raw cell is applied to code and description; the
                                ' format pass has already rejected rows where either is blank.
                                sTBCode = Trim(.Rows(iCount)("Code"))
                                sTBDesc = Trim(.Rows(iCount)("Description"))

                                sTBAccTypeCode = ""
                                sTBAccCatCode = ""

                                sFin_AR_AccCode = ""

                                sFin_AR_BizSource_Code = ""
                                sFin_AR_Location_Code = ""
                                sFin_AR_Department_Code = ""

                                '------------- Code -----------
                                If dtblCOAMapping.Rows.Count > 0 Then
                                    Dim drCode() As DataRow
                                    Dim sCode As String

                                    ' TB Codes are checked for duplicates only against rows
                                    ' already accepted from this file, since the database mapping
                                    ' is cleared before saving. For example, if rows 2 and 5 both
                                    ' hold "4000", row 5 logs code "15" in column A.
                                    sCode = sTBCode
                                    sCode = sCode.Replace("'", "''")
                                    ' Single quotes are doubled because the code is placed inside
                                    ' a quoted literal in a DataTable.Select filter; "O'Neil"
                                    ' becomes 'O''Neil'.
                                    drCode = dtblCOAMapping.Select("Code = '" & sCode & "'")

                                    If drCode.Length > 0 Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "A", iCount + 1, "15", "TB Code", "", "")
                                        gf_ValidatedImportCOAExcel = False
                                        Validate = False
                                    End If
                                End If

                                '--------Acc Type------------
                                If Validate = True Then
                                    ' The first call, with 0, looks the description up and on
                                    ' success puts its ParameterID into sTBAccTypeCode. On failure
                                    ' the second call, with 1, builds a message listing the
                                    ' allowed values. That call never returns True, so a failed
                                    ' lookup always logs that message against column C.
                                    If gf_ValidatedAccType(0, Trim(.Rows(iCount)("AccType")), sTBAccTypeCode) = False Then
                                        strStatus = ""
                                        If gf_ValidatedAccType(1, Trim(.Rows(iCount)("AccType")), strStatus) = False Then
                                            pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "C", iCount + 1, "9", strStatus, "", "")
                                            gf_ValidatedImportCOAExcel = False
                                            Validate = False
                                        End If
                                    End If
                                End If

                                If Validate = True Then
                                    ' Account category is optional. A blank cell leaves
                                    ' sTBAccCatCode empty, which later forbids expense code and
                                    ' description. A filled cell must match a category, or the
                                    ' allowed-values message is logged against column D.
                                    If Trim(clsExtended.IsDBStrNull(.Rows(iCount)("AccCat"))) <> "" Then
                                        If gf_ValidatedAccCat(0, Trim(.Rows(iCount)("AccCat")), sTBAccCatCode) = False Then
                                            strStatus = ""
                                            If gf_ValidatedAccCat(1, Trim(.Rows(iCount)("AccCat")), strStatus) = False Then
                                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "D", iCount + 1, "9", strStatus, "", "")
                                                gf_ValidatedImportCOAExcel = False
                                                Validate = False
                                            End If
                                        End If
                                    End If
                                End If

                                If Validate = True Then
                                    If sTBAccCatCode <> "" Then
                                        ' Each listed category needs a particular account type:
                                        ' the first group needs "Pb4tax", the second "SOFP", and
                                        ' "NonBusinessIncome" accepts either. A category not
                                        ' listed here has no account-type rule. For example,
                                        ' "DepnSys" with type "SOFP" logs code "32" in column D.
                                        Select Case sTBAccCatCode
                                            Case "DoubleDeductNonTaxPD", "NonDeductExpensesPD", _
                                                 "DepnSys", "DispGainLoss", "FLIntExpNonHPIntSys", "HPIntSys"
                                                If sTBAccTypeCode <> "Pb4tax" Then
                                                    pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "D", iCount + 1, "32", "", "", "")
                                                    gf_ValidatedImportCOAExcel = False
                                                    Validate = False
                                                End If
                                            Case "DeferredIncomeTD", "ExpendUnrealGainTD", "NonDeductExpensesTD"
                                                If sTBAccTypeCode <> "SOFP" Then
                                                    pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "D", iCount + 1, "32", "", "", "")
                                                    gf_ValidatedImportCOAExcel = False
                                                    Validate = False
                                                End If
                                            Case "NonBusinessIncome"
                                                If sTBAccTypeCode <> "SOFP" And sTBAccTypeCode <> "Pb4tax" Then
                                                    pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "D", iCount + 1, "32", "", "", "")
                                                    gf_ValidatedImportCOAExcel = False
                                                    Validate = False
                                                End If
                                        End Select
                                    End If


                                    ' The first group must have both an expense code and a
                                    ' description, checked code first. The second group must leave
                                    ' both blank. Any other non-blank category has no
                                    ' expense-column rule in this block.
                                    If sTBAccCatCode <> "" Then
                                        Select Case sTBAccCatCode
                                            Case "DeferredIncomeTD", "DoubleDeductNonTaxPD", _
                                                 "ExpendUnrealGainTD", "NonBusinessIncome", _
                                                 "NonDeductExpensesPD", "NonDeductExpensesPD", "NonDeductExpensesTD"
                                                If Validate = True Then
                                                    If clsExtended.IsDBStrNull(.Rows(iCount)("ExpCode")).Length = 0 Then
                                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "E", iCount + 1, "0", "Exp Code", "", "")
                                                        gf_ValidatedImportCOAExcel = False
                                                        Validate = False
                                                    End If
                                                End If

                                                If Validate = True Then
                                                    If clsExtended.IsDBStrNull(.Rows(iCount)("ExpDesc")).Length = 0 Then
                                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "F", iCount + 1, "0", "Exp Description", "", "")
                                                        gf_ValidatedImportCOAExcel = False
                                                        Validate = False
                                                    End If
                                                End If


                                            Case "DepnSys", "DispGainLoss", "FLIntExpNonHPIntSys", "HPIntSys"
                                                If Validate = True Then
                                                    If clsExtended.IsDBStrNull(.Rows(iCount)("ExpCode")) <> "" Then
                                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "E", iCount + 1, "34", "", "", "")
                                                        gf_ValidatedImportCOAExcel = False
                                                        Validate = False
                                                    End If
                                                End If

                                                If Validate = True Then
                                                    If clsExtended.IsDBStrNull(.Rows(iCount)("ExpDesc")) <> "" Then
                                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "F", iCount + 1, "34", "", "", "")
                                                        gf_ValidatedImportCOAExcel = False
                                                        Validate = False
                                                    End If
                                                End If
                                        End Select
                                    Else
                                        ' A row with no account category may not carry an expense
                                        ' code or description; either one logs code "28".
                                        If Validate = True Then
                                            If clsExtended.IsDBStrNull(.Rows(iCount)("ExpCode")) <> "" Then
                                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "E", iCount + 1, "28", "", "", "")
                                                gf_ValidatedImportCOAExcel = False
                                                Validate = False
                                            End If
                                        End If

                                        If Validate = True Then
                                            If clsExtended.IsDBStrNull(.Rows(iCount)("ExpDesc")) <> "" Then
                                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "F", iCount + 1, "28", "", "", "")
                                                gf_ValidatedImportCOAExcel = False
                                                Validate = False
                                            End If
                                        End If
                                    End If

                                End If
                                '-------Exp Code and Description------
                                If Validate = True Then
                                    ' The expense block runs when either cell is filled. Length
                                    ' errors use ElseIf, so a code over 20 characters is reported
                                    ' and the description length is not checked.
                                    If clsExtended.IsDBStrNull(.Rows(iCount)("ExpCode")) <> "" Or clsExtended.IsDBStrNull(.Rows(iCount)("ExpDesc")) <> "" Then
                                        If Trim(.Rows(iCount)("ExpCode")).Length > 20 Then
                                            pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "E", iCount + 1, "2", "twenty (20)", "", "")
                                            gf_ValidatedImportCOAExcel = False
                                            Validate = False
                                        ElseIf Trim(.Rows(iCount)("ExpDesc")).Length > 100 Then
                                            pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "F", iCount + 1, "2", "hundred (100)", "", "")
                                            gf_ValidatedImportCOAExcel = False
                                            Validate = False
                                        End If

                                        ' The return value is not used; the outcome is read from
                                        ' sFin_AR_AccCode, which is filled only when the exact
                                        ' code and description pair already exists for the
                                        ' company. An empty sFin_AR_AccCode marks a code to be
                                        ' created, and the conflict checks below apply only to
                                        ' that case.
                                        gf_ValidatedAccCode(Trim(.Rows(iCount)("ExpCode")), Trim(.Rows(iCount)("ExpDesc")), sFin_AR_AccCode)
                                        If Validate = True And sFin_AR_AccCode = "" Then
                                            ' A new pair may not reuse an existing database code
                                            ' with a different description (code "7") or an
                                            ' existing description under a different code (code
                                            ' "13").
                                            If gf_ValidatedAccCodeDuplicated(Trim(.Rows(iCount)("ExpCode")), Trim(.Rows(iCount)("ExpDesc"))) = True Then
                                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "E", iCount + 1, "7", "Exp Code", "", "")
                                                gf_ValidatedImportCOAExcel = False
                                                Validate = False
                                            End If
                                        End If

                                        If Validate = True Then
                                            If sFin_AR_AccCode = "" Then
                                                If gf_ValidatedAccCodeDescDuplicated(Trim(.Rows(iCount)("ExpCode")), Trim(.Rows(iCount)("ExpDesc"))) = True Then
                                                    pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "F", iCount + 1, "13", "Exp Description", "", "")
                                                    gf_ValidatedImportCOAExcel = False
                                                    Validate = False
                                                End If
                                            End If
                                        End If

                                        If Validate = True Then
                                            If sFin_AR_AccCode = "" Then
                                                If dtblAccCode.Rows.Count > 0 Then
                                                    Dim drCode() As DataRow
                                                    Dim sDrCode As String
                                                    Dim sDrDescCode As String

                                                    sDrCode = Trim(.Rows(iCount)("ExpCode"))
                                                    sDrCode = sDrCode.Replace("'", "''")
                                                    sDrDescCode = Trim(.Rows(iCount)("ExpDesc"))
                                                    sDrDescCode = sDrDescCode.Replace("'", "''")

                                                    ' The same two conflicts are then checked against
                                                    ' codes queued earlier in this file. For example,
                                                    ' row 2 queues "E1"/"Rent" and row 4 gives
                                                    ' "E1"/"Lease"; row 4 logs code "11".
                                                    drCode = dtblAccCode.Select("Code = '" & sDrCode & "' AND Description <> '" & sDrDescCode & "'")

                                                    If drCode.Length > 0 Then
                                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "E", iCount + 1, "11", "Exp Code", "", "")
                                                        gf_ValidatedImportCOAExcel = False
                                                        Validate = False
                                                    End If
                                                End If
                                            End If
                                        End If

                                        If Validate = True Then
                                            If sFin_AR_AccCode = "" Then
                                                If dtblAccCode.Rows.Count > 0 Then
                                                    Dim drCode() As DataRow
                                                    Dim sDrCode As String
                                                    Dim sDrDescCode As String

                                                    sDrCode = Trim(.Rows(iCount)("ExpCode"))
                                                    sDrCode = sDrCode.Replace("'", "''")
                                                    sDrDescCode = Trim(.Rows(iCount)("ExpDesc"))
                                                    sDrDescCode = sDrDescCode.Replace("'", "''")

                                                    drCode = dtblAccCode.Select("Code <> '" & sDrCode & "' AND Description = '" & sDrDescCode & "'")

                                                    If drCode.Length > 0 Then
                                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "F", iCount + 1, "14", "Exp Description", "", "")
                                                        gf_ValidatedImportCOAExcel = False
                                                        Validate = False
                                                    End If
                                                End If
                                            End If
                                        End If

                                        If Validate = True Then
                                            ' An existing expense code must already be stored with
                                            ' the same data type as the row's category; otherwise
                                            ' code "16" is logged, with "ARExpCodeNoMatchAccCat"
                                            ' as its text argument.
                                            If Not sFin_AR_AccCode = "" And Not sTBAccCatCode = "" Then
                                                If gf_ValidatedAccCodeDataTypeData(sFin_AR_AccCode, sTBAccCatCode) = False Then
                                                    pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "E", iCount + 1, "16", "ARExpCodeNoMatchAccCat", "", "")
                                                    gf_ValidatedImportCOAExcel = False
                                                    Validate = False
                                                End If
                                            End If
                                        End If

                                    End If
                                End If

                                If Validate = True Then
                                    ' A named business source must exist among the company's
                                    ' non-system sources, or code "27" is logged in column G. A
                                    ' blank cell takes the profile default. Location and
                                    ' department below follow the same rule.
                                    If clsExtended.IsDBStrNull(.Rows(iCount)("BizSource")) <> "" Then
                                        If gf_ValidatedARBizSource(Trim(.Rows(iCount)("BizSource")), sFin_AR_BizSource_Code) = False Then
                                            pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "G", iCount + 1, "27", "Business Source", "", "")
                                            gf_ValidatedImportCOAExcel = False
                                            Validate = False
                                        End If
                                    Else
                                        sFin_AR_BizSource_Code = sTBCatCode
                                    End If
                                End If


                                If Validate = True Then
                                    If clsExtended.IsDBStrNull(.Rows(iCount)("Location")) <> "" Then
                                        If gf_ValidatedARLocation(Trim(.Rows(iCount)("Location")), sFin_AR_Location_Code) = False Then
                                            pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "H", iCount + 1, "27", "Location", "", "")
                                            gf_ValidatedImportCOAExcel = False
                                            Validate = False
                                        End If
                                    Else
                                        sFin_AR_Location_Code = sTBSubCatCode
                                    End If
                                End If

                                If Validate = True Then
                                    If clsExtended.IsDBStrNull(.Rows(iCount)("Department")) <> "" Then
                                        If gf_ValidatedARDepartment(Trim(.Rows(iCount)("Department")), sFin_AR_Department_Code) = False Then
                                            pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "I", iCount + 1, "27", "Department", "", "")
                                            gf_ValidatedImportCOAExcel = False
                                            Validate = False
                                        End If
                                    Else
                                        sFin_AR_Department_Code = sTBCat
                                    End If
                                End If

                                If Validate = True Then
                                    Dim drCOAMapping As DataRow

                                    ' Adding the row straight away is what lets later rows in this
                                    ' loop find it in the duplicate TB Code check above.
                                    drCOAMapping = dtblCOAMapping.NewRow
                                    drCOAMapping("Code") = sTBCode
                                    drCOAMapping("Description") = sTBDesc
                                    drCOAMapping("AccType") = sTBAccTypeCode
                                    drCOAMapping("AccCat") = sTBAccCatCode
                                    ' This is empty for a new expense code. gf_SaveAccCode later
                                    ' fills it, matching on the AccCode value stored on the next
                                    ' line.
                                    drCOAMapping("Fin_AR_AccCode") = sFin_AR_AccCode
                                    drCOAMapping("AccCode") = Trim(clsExtended.IsDBStrNull(.Rows(iCount)("ExpCode")))
                                    drCOAMapping("Fin_AR_BizSource_Code") = sFin_AR_BizSource_Code
                                    drCOAMapping("Fin_AR_Location_Code") = sFin_AR_Location_Code
                                    drCOAMapping("Fin_AR_Department_Code") = sFin_AR_Department_Code
                                    dtblCOAMapping.Rows.Add(drCOAMapping)

                                    If clsExtended.IsDBStrNull(.Rows(iCount)("ExpCode")) <> "" Or clsExtended.IsDBStrNull(.Rows(iCount)("ExpDesc")) <> "" Then
                                        ' A new code is queued once; later rows with the same code
                                        ' add mapping rows but no second insert. DataType comes
                                        ' from the first row that queued the code.
                                        If sFin_AR_AccCode = "" Then

                                            Dim sCode As String
                                            Dim drCode() As DataRow

                                            sCode = Trim(.Rows(iCount)("ExpCode"))
                                            sCode = sCode.Replace("'", "''")
                                            drCode = dtblAccCode.Select("Code = '" & sCode & "'")

                                            If drCode.Length = 0 Then
                                                Dim dr As DataRow
                                                dr = dtblAccCode.NewRow
                                                dr("Code") = Trim(clsExtended.IsDBStrNull(.Rows(iCount)("ExpCode")))
                                                dr("Description") = Trim(clsExtended.IsDBStrNull(.Rows(iCount)("ExpDesc")))
                                                dr("DataType") = sTBAccCatCode
                                                dtblAccCode.Rows.Add(dr)
                                            End If
                                        End If
                                    End If
                                End If

                            Next
                        End If

                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidatedImportCOAExcel = False
        End Try
    End Function

    ''' <summary>
    ''' Checks an account type against system parameters of type 'COAMappingType'. With iType 0 it
    ''' looks up the exact description and returns True with its ParameterID in sReturnMsg. With any
    ''' other iType it lists every allowed description in sReturnMsg and returns False. If nothing
    ''' is found or the query throws, it returns False and leaves sReturnMsg unchanged.
    ''' </summary>
    Private Function gf_ValidatedAccType(ByRef iType As Integer, ByRef sDesc As String, ByRef sReturnMsg As String) As Boolean
        Dim sSQL As String
        Dim sType As String
        Dim lDataSet As New DataSet

        Try
            gf_ValidatedAccType = False
            sType = ""
            sSQL = ""
            lDataSet = New DataSet
            ' The shared FROM and WHERE text is built once, and each mode puts its own SELECT list
            ' in front of it.
            sSQL = "FROM M_SystemParameter WITH (NOLOCK) " & _
                   "WHERE ParameterType = 'COAMappingType'"
            sType = sSQL

            If iType = 0 Then
                Dim strDesc As String

                strDesc = sDesc
                strDesc = strDesc.Replace("'", "''")
                ' The description match has no LOWER, unlike gf_ValidatedAccCat, so whether case
                ' matters depends on the database collation.
                sType = "SELECT ParameterID " & sSQL & " AND Description = '" & strDesc & "'"
            Else
                sType = "SELECT Description " & sSQL
            End If

            lDataSet = clsConnection.gf_ExecuteDataset(sType)
            With lDataSet
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            If iType = 0 Then
                                gf_ValidatedAccType = True
                                sReturnMsg = .Rows(0)("ParameterID")
                            Else
                                ' Each description is wrapped in two single quotes and followed by
                                ' " or ". On the last row, Remove drops the final three characters
                                ' "or ", keeping the space before "on this field". For rows "SOFP"
                                ' and "Pb4tax" the result reads: You are just allowed to define
                                ' ''SOFP'' or ''Pb4tax'' on this field.
                                sReturnMsg = "You are just allowed to define "
                                For i As Integer = 0 To .Rows.Count - 1
                                    sReturnMsg = sReturnMsg & "''" & .Rows(i)("Description") & "''" & " or "
                                    If i = .Rows.Count - 1 Then
                                        sReturnMsg = sReturnMsg.Remove(sReturnMsg.Length - 3, 3)
                                        sReturnMsg = sReturnMsg & "on this field"
                                    End If
                                Next
                            End If
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gf_ValidatedAccType = False
        End Try
    End Function

    ''' <summary>
    ''' Same two-mode lookup as gf_ValidatedAccType, but against M_SystemAccCode rows of type
    ''' 'IncomeExpenditure'. The ParameterID returned in mode 0 becomes the category code that the
    ''' category rules and the expense DataType checks compare with.
    ''' </summary>
    Private Function gf_ValidatedAccCat(ByRef iType As Integer, ByRef sDesc As String, ByRef sReturnMsg As String) As Boolean
        Dim sSQL As String
        Dim sType As String
        Dim lDataSet As New DataSet

        Try
            gf_ValidatedAccCat = False
            sType = ""
            sSQL = ""
            lDataSet = New DataSet
            sSQL = "FROM M_SystemAccCode WITH (NOLOCK) " & _
                   "WHERE ParameterType = 'IncomeExpenditure'"
            sType = sSQL

            If iType = 0 Then
                Dim strDesc As String

                strDesc = sDesc
                strDesc = strDesc.Replace("'", "''")
                ' Both sides are lowered, so "depnsys" and "DEPNSYS" match a stored "DepnSys".
                sType = "SELECT ParameterID " & sSQL & " AND LOWER(Description)  = '" & strDesc.ToLower & "'"
            Else
                sType = "SELECT Description " & sSQL
            End If

            lDataSet = clsConnection.gf_ExecuteDataset(sType)
            With lDataSet
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            If iType = 0 Then
                                gf_ValidatedAccCat = True
                                sReturnMsg = .Rows(0)("ParameterID")
                            Else
                                sReturnMsg = "You are just allowed to define "
                                For i As Integer = 0 To .Rows.Count - 1
                                    sReturnMsg = sReturnMsg & "''" & .Rows(i)("Description") & "''" & " or "
                                    If i = .Rows.Count - 1 Then
                                        sReturnMsg = sReturnMsg.Remove(sReturnMsg.Length - 3, 3)
                                        sReturnMsg = sReturnMsg & "on this field"
                                    End If
                                Next
                            End If
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gf_ValidatedAccCat = False
        End Try
    End Function

    ''' <summary>
    ''' Finds an existing expense code for the company whose code and description both match
    ''' exactly. On a match it writes the row's Fin_AR_AccCode into the ByRef argument and returns
    ''' True. With no match the argument is left as passed, which the caller has set to empty.
    ''' </summary>
    Private Function gf_ValidatedAccCode(ByRef sCode As String, ByRef sDesc As String, ByRef sFin_AR_AccCode As String) As Boolean
        Dim sSQL As String
        Dim lDataSet As New DataSet
        Dim strCode As String
        Dim strDesc As String

        Try
            gf_ValidatedAccCode = False
            sSQL = ""
            lDataSet = New DataSet

            strCode = sCode
            strCode = strCode.Replace("'", "''")
            strDesc = sDesc
            strDesc = strDesc.Replace("'", "''")

            sSQL = "SELECT Fin_AR_AccCode " & _
                "FROM M_AR_AccCode WITH (NOLOCK) " & _
                "WHERE CompanyID = '" & gCompanyID & "' " & _
                "AND Code = '" & strCode & "' " & _
                "AND Description = '" & strDesc & "'"

            lDataSet = clsConnection.gf_ExecuteDataset(sSQL)
            With lDataSet
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFin_AR_AccCode = .Rows(0)("Fin_AR_AccCode")
                            gf_ValidatedAccCode = True
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gf_ValidatedAccCode = False
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the company already has this code under a different description; the
    ''' import logs that as a conflict for a new code. Returns False on no match or on any
    ''' exception.
    ''' </summary>
    Private Function gf_ValidatedAccCodeDuplicated(ByRef sCode As String, ByRef sDesc As String) As Boolean
        Dim sSQL As String
        Dim lDataSet As New DataSet
        Dim strCode As String
        Dim strDesc As String

        Try
            gf_ValidatedAccCodeDuplicated = False
            sSQL = ""
            lDataSet = New DataSet

            strCode = sCode
            strCode = strCode.Replace("'", "''")
            strDesc = sDesc
            strDesc = strDesc.Replace("'", "''")

            sSQL = "SELECT * " & _
                "FROM M_AR_AccCode WITH (NOLOCK) " & _
                "WHERE CompanyID = '" & gCompanyID & "' " & _
                "AND Code = '" & strCode & "' AND " & _
                "      Description <> '" & strDesc & "'"

            lDataSet = clsConnection.gf_ExecuteDataset(sSQL)
            With lDataSet
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_ValidatedAccCodeDuplicated = True
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gf_ValidatedAccCodeDuplicated = False
        End Try
    End Function

    ''' <summary>
    ''' The mirror check: returns True when the company already uses this description under a
    ''' different code.
    ''' </summary>
    Private Function gf_ValidatedAccCodeDescDuplicated(ByRef sCode As String, ByRef sDesc As String) As Boolean
        Dim sSQL As String
        Dim lDataSet As New DataSet
        Dim strCode As String
        Dim strDesc As String

        Try
            gf_ValidatedAccCodeDescDuplicated = False
            sSQL = ""
            lDataSet = New DataSet
            strCode = sCode
            strCode = strCode.Replace("'", "''")
            strDesc = sDesc
            strDesc = strDesc.Replace("'", "''")

            sSQL = "SELECT * " & _
                "FROM M_AR_AccCode WITH (NOLOCK) " & _
                "WHERE CompanyID = '" & gCompanyID & "' " & _
                "AND Code <> '" & strCode & "' AND " & _
                "      Description = '" & strDesc & "'"

            lDataSet = clsConnection.gf_ExecuteDataset(sSQL)
            With lDataSet
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_ValidatedAccCodeDescDuplicated = True
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gf_ValidatedAccCodeDescDuplicated = False
        End Try
    End Function

    ''' <summary>
    ''' No return type is declared, so the result is an Object holding True or False. It is True
    ''' only when the expense code id is stored with the given data type, which the caller passes as
    ''' the row's category code.
    ''' </summary>
    Private Function gf_ValidatedAccCodeDataTypeData(ByRef sFin_AR_AccCode As String, ByRef sDataType As String)
        Dim sSQL As String
        Dim lDataSet As New DataSet
        Try
            gf_ValidatedAccCodeDataTypeData = False
            sSQL = ""
            lDataSet = New DataSet

            sSQL = "SELECT * " & _
                "FROM M_AR_AccCode WITH (NOLOCK) " & _
                "WHERE CompanyID = '" & gCompanyID & "' " & _
                "AND Fin_AR_AccCode = '" & sFin_AR_AccCode & "' AND " & _
                "      DataType = '" & sDataType & "'"

            lDataSet = clsConnection.gf_ExecuteDataset(sSQL)
            With lDataSet
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_ValidatedAccCodeDataTypeData = True
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gf_ValidatedAccCodeDataTypeData = False
        End Try
    End Function

    ''' <summary>
    ''' Resolves a business source description to its code. IsSystem = 0 limits the match to the
    ''' company's non-system sources, so a system source named in the sheet is rejected.
    ''' </summary>
    Private Function gf_ValidatedARBizSource(ByRef sDesc As String, ByRef sFin_AR_BizSource_Code As String) As Boolean
        Dim sSQL As String
        Dim lDataSet As New DataSet
        Dim strDesc As String
        Try
            gf_ValidatedARBizSource = False
            sSQL = ""
            lDataSet = New DataSet

            strDesc = sDesc
            strDesc = strDesc.Replace("'", "''")

            sSQL = "SELECT Fin_AR_BizSource_Code " & _
                "FROM M_AR_BizSource WITH (NOLOCK) " & _
                "WHERE CompanyID = '" & gCompanyID & "' " & _
                "AND Description = '" & strDesc & "' AND " & _
                "      IsSystem = 0"

            lDataSet = clsConnection.gf_ExecuteDataset(sSQL)
            With lDataSet
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFin_AR_BizSource_Code = .Rows(0)("Fin_AR_BizSource_Code")
                            gf_ValidatedARBizSource = True
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gf_ValidatedARBizSource = False
        End Try
    End Function

    ''' <summary>
    ''' Resolves a location description to its code for the company. It returns False with the
    ''' argument untouched when the description is not found.
    ''' </summary>
    Private Function gf_ValidatedARLocation(ByRef sDesc As String, ByRef sFin_AR_Location_Code As String) As Boolean
        Dim sSQL As String
        Dim lDataSet As New DataSet
        Dim strDesc As String
        Try
            gf_ValidatedARLocation = False
            sSQL = ""
            lDataSet = New DataSet

            strDesc = sDesc
            strDesc = strDesc.Replace("'", "''")

            sSQL = "SELECT Fin_AR_Location_Code " & _
                "FROM M_AR_Location WITH (NOLOCK) " & _
                "WHERE CompanyID = '" & gCompanyID & "' " & _
                "AND Description = '" & strDesc & "'"

            lDataSet = clsConnection.gf_ExecuteDataset(sSQL)
            With lDataSet
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFin_AR_Location_Code = .Rows(0)("Fin_AR_Location_Code")
                            gf_ValidatedARLocation = True
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gf_ValidatedARLocation = False
        End Try
    End Function

    ''' <summary>
    ''' Resolves a department description to its code for the company, in the same way as location.
    ''' </summary>
    Private Function gf_ValidatedARDepartment(ByRef sDesc As String, ByRef sFin_AR_Department_Code As String) As Boolean
        Dim sSQL As String
        Dim lDataSet As New DataSet
        Dim strDesc As String

        Try
            gf_ValidatedARDepartment = False
            sSQL = ""
            lDataSet = New DataSet

            strDesc = sDesc
            strDesc = strDesc.Replace("'", "''")

            sSQL = "SELECT Fin_AR_Department_Code " & _
                "FROM M_AR_Department WITH (NOLOCK) " & _
                "WHERE CompanyID = '" & gCompanyID & "' " & _
                "AND Description = '" & strDesc & "'"

            lDataSet = clsConnection.gf_ExecuteDataset(sSQL)
            With lDataSet
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFin_AR_Department_Code = .Rows(0)("Fin_AR_Department_Code")
                            gf_ValidatedARDepartment = True
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gf_ValidatedARDepartment = False
        End Try
    End Function

    ''' <summary>
    ''' Inserts each queued expense code through Finproc_M_AR_AccCodeInsert, with an audit entry
    ''' written first for each. When the procedure returns an id, that id is written into every
    ''' mapping row still holding an empty Fin_AR_AccCode whose AccCode equals the inserted code. It
    ''' runs inside the caller's transaction, and returns False at the first audit failure or on an
    ''' exception.
    ''' </summary>
    Private Function gf_SaveAccCode(ByRef dtblAccCode As DataTable, ByRef dtblCOAMapping As DataTable) As Boolean
        Try
            gf_SaveAccCode = True
            Dim pCompanyID As New SqlParameter("@CompanyID", SqlDbType.Int)
            Dim pCode As New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            Dim pDescription As New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            Dim pDataType As New SqlParameter("@DataType", SqlDbType.NVarChar, 20)

            ' The offset code and the three setup settings are sent as 0 for every imported code;
            ' the sheet has no columns for them.
            Dim pFin_AR_Offset_AccCode As New SqlParameter("@Fin_AR_Offset_AccCode", SqlDbType.Int)

            Dim pSetupUsePercentage As New SqlParameter("@SetupUsePercentage", SqlDbType.Bit)
            Dim pSetupNonDeductExpPercentageOffset As New SqlParameter("@SetupNonDeductExpPercentageOffset", SqlDbType.Decimal)
            Dim pSetupDeductAggregateIncome As New SqlParameter("@SetupDeductAggregateIncome", SqlDbType.Bit)
            Dim pReturnCode As New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

            Dim sSQL As String
            sSQL = "Finproc_M_AR_AccCodeInsert"

            With dtblAccCode
                If .Rows.Count > 0 Then
                    For iCount As Integer = 0 To .Rows.Count - 1
                        pCompanyID.Value = gCompanyID
                        pCode.Value = clsExtended.IsDBStrNull(.Rows(iCount)("Code"))
                        pDescription.Value = clsExtended.IsDBStrNull(.Rows(iCount)("Description"))
                        pDataType.Value = clsExtended.IsDBStrNull(.Rows(iCount)("DataType"))

                        pFin_AR_Offset_AccCode.Value = 0

                        pSetupUsePercentage.Value = 0
                        pSetupNonDeductExpPercentageOffset.Value = 0
                        pSetupDeductAggregateIncome.Value = 0

                        ' The parameter objects are created once and reused for every row, so the
                        ' direction and each value are set again on every pass.
                        pReturnCode.Direction = ParameterDirection.Output
                        pReturnCode.Value = ""
                        pReturnCode.Value = 0

                        '----------audit trial insert------------------
                        If clsExtended.gf_AuditTrialInsert("M_AR_AccCode", "", "", "", "", "", pCode.Value, "", "", "", "", "", "", "Insert", True) = False Then
                            gf_SaveAccCode = False
                            Exit Function
                        Else
                            '----------end audit trial insert------------------
                            clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSQL, pCompanyID, pCode, pDescription, pDataType, _
                                                      pFin_AR_Offset_AccCode, pSetupUsePercentage, pSetupNonDeductExpPercentageOffset, _
                                                      pSetupDeductAggregateIncome, pReturnCode)

                            ' A returned id is copied into the matching mapping rows. Rows with no
                            ' match here keep an empty id, and gf_SaveCOAMapping sends 0 for them.
                            If clsExtended.IsDBStrNull(pReturnCode.Value) <> "" Then
                                Dim sCode As String

                                sCode = pCode.Value
                                sCode = sCode.Replace("'", "''")
                                If dtblCOAMapping IsNot Nothing Then
                                    If dtblCOAMapping.Rows.Count > 0 Then
                                        Dim drCode() As Data.DataRow
                                        ' Fin_AR_AccCode = '' limits the update to rows built for
                                        ' new codes, so rows that matched an existing code keep
                                        ' their id.
                                        drCode = dtblCOAMapping.Select("Fin_AR_AccCode = '' AND AccCode = '" & sCode & "'")
                                        If drCode.Length > 0 Then
                                            For i As Integer = 0 To drCode.Length - 1
                                                drCode(i).Item("Fin_AR_AccCode") = pReturnCode.Value
                                            Next
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    Next
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveAccCode = False
        End Try
    End Function

    ''' <summary>
    ''' Deletes all of the company's mapping rows, then inserts every accepted row through
    ''' Finproc_Trx_AR_COAMappingInsert. The delete and inserts share the caller's transaction, so a
    ''' rollback restores the previous mapping. Returns False when an insert reports 0 or an
    ''' exception occurs.
    ''' </summary>
    Private Function gf_SaveCOAMapping(ByRef dtblCOAMapping As DataTable) As Boolean
        Try
            gf_SaveCOAMapping = True
            Dim pCompanyID As New SqlParameter("@CompanyID", SqlDbType.Int)
            Dim pCode As New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            Dim pDescription As New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            Dim pAccType As New SqlParameter("@AccType", SqlDbType.NVarChar, 20)
            Dim pAccCat As New SqlParameter("@AccCat", SqlDbType.NVarChar, 20)
            Dim pFin_AR_AccCode As New SqlParameter("@Fin_AR_AccCode", SqlDbType.Int)
            Dim pFin_AR_BizSource_Code As New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            Dim pFin_AR_Location_Code As New SqlParameter("@Fin_AR_Location_Code", SqlDbType.Int)
            Dim pFin_AR_Department_Code As New SqlParameter("@Fin_AR_Department_Code", SqlDbType.Int)

            Dim sSQL As String

            sSQL = "Finproc_Trx_AR_COAMappingDelete"
            ' pCompanyID is set once and reused by the delete and by every insert below.
            pCompanyID.Value = gCompanyID

            clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSQL, pCompanyID)

            sSQL = "Finproc_Trx_AR_COAMappingInsert"

            With dtblCOAMapping
                If .Rows.Count > 0 Then
                    For iCount As Integer = 0 To .Rows.Count - 1
                        pCode.Value = clsExtended.IsDBStrNull(.Rows(iCount)("Code"))
                        pDescription.Value = clsExtended.IsDBStrNull(.Rows(iCount)("Description"))
                        pAccType.Value = clsExtended.IsDBStrNull(.Rows(iCount)("AccType"))
                        pAccCat.Value = clsExtended.IsDBStrNull(.Rows(iCount)("AccCat"))
                        ' A mapping row with no expense code, or one not back-filled, is sent with
                        ' 0 as its expense code id.
                        If clsExtended.IsDBStrNull(.Rows(iCount)("Fin_AR_AccCode")) <> "" Then
                            pFin_AR_AccCode.Value = clsExtended.IsDBStrNull(.Rows(iCount)("Fin_AR_AccCode"))
                        Else
                            pFin_AR_AccCode.Value = 0
                        End If

                        pFin_AR_BizSource_Code.Value = clsExtended.IsDBStrNull(.Rows(iCount)("Fin_AR_BizSource_Code"))
                        pFin_AR_Location_Code.Value = clsExtended.IsDBStrNull(.Rows(iCount)("Fin_AR_Location_Code"))
                        pFin_AR_Department_Code.Value = clsExtended.IsDBStrNull(.Rows(iCount)("Fin_AR_Department_Code"))

                        ' A return of 0 from gf_ExecuteStoredProcedure is treated as a failed
                        ' insert and stops the loop, leaving rollback to the caller.
                        If clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSQL, _
                                                 pCompanyID, pCode, pDescription, pAccType, pAccCat, pFin_AR_AccCode, _
                                                 pFin_AR_BizSource_Code, pFin_AR_Location_Code, pFin_AR_Department_Code) = 0 Then
                            gf_SaveCOAMapping = False
                            Exit Function
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_SaveCOAMapping = False
        End Try
    End Function

#End Region

#Region "Export"
    ''' <summary>
    ''' Writes the current mapping and its lookup lists to an .xls file in the chosen folder, then
    ''' renames and formats its sheets and writes an audit entry. Returns False if the user declines
    ''' to overwrite, if data retrieval or sheet formatting fails, if the audit fails, or on an
    ''' exception.
    ''' </summary>
    Public Function gf_ExportTemplate(ByRef txtDefaultLoc As DrateTix.FMerge_TextBox, ByRef txtFileName As DrateTix.FMerge_TextBox, _
            ByRef chkDefaultName As System.Windows.Forms.CheckBox, ByRef sFormName As String) As Boolean
        Try
            gf_ExportTemplate = True
            Dim dResult As DialogResult
            Dim strExportPath As String 'txtDefaultLoc
            Dim strFileName As String 'txtFileName
            Dim strReportName As String
            Dim strReportDataSource As String
            Dim crpReportView As New Microsoft.Reporting.WinForms.ReportViewer
            Dim sMessage As String

            strExportPath = CStr(txtDefaultLoc.Text).Trim

            ' The default name is used when the box is ticked or the name is blank, so an empty
            ' name never reaches the file path.
            If chkDefaultName.Checked = True Or CStr(txtFileName.Text).Trim = "" Then
                strFileName = "FinDeferTax - COA Mapping"
            Else
                strFileName = CStr(txtFileName.Text).Trim
            End If

            ' Characters the helper does not allow in file names are replaced before the name is
            ' used in the path and in the overwrite check.
            clsExtended.gs_ReplaceFileNameNotAllowSpecialChar(strFileName)

            ' The overwrite check uses the cleaned name with ".xls", the same path the report
            ' writes and gf_ChangeWorksheetName opens.
            If File.Exists(strExportPath & "\" & strFileName & ".xls") = True Then
                dResult = gclsError.gf_DialogResult("OverWriteExcel")
                If Not dResult = DialogResult.Yes Then
                    gclsError.gf_ErrorHandler("NoOverWriteExcel", _
                                                 MessageBoxButtons.OK, _
                                                 MessageBoxIcon.Information)
                    gf_ExportTemplate = False
                    Exit Function
                End If
            End If

            ' The tables are cleared and given fresh columns before filling, so a second export in
            ' the same session does not keep rows from the first.
            gf_ClearDatatable()
            If gf_InitializeExportDataTable() = False Then
                gf_ExportTemplate = False
                Exit Function
            End If

            sMessage = ""

            strReportName = "Rpt_AR_COAMapping.rdlc"
            strReportDataSource = "DS_Temp_Rpt_QuanliyingSummary"
            ' Renders Rpt_AR_COAMapping.rdlc with lDSExport to Excel at strExportPath under
            ' strFileName; the remaining arguments are passed through as they stand.
            gclsReport.gf_ExecuteExcel(True, crpReportView, lDSExport, _
                                       "NTFSAutomation", strReportDataSource, _
                                   strReportName, strFileName, "ABC", sMessage, strExportPath, "")
            ' The rendered workbook is reopened to rename its sheets, so this step must come after
            ' the report has written the file.
            If gf_ChangeWorksheetName(strExportPath, strFileName) = False Then
                gf_ExportTemplate = False
                Exit Function
            End If

            If clsExtended.gf_AuditTrialInsert(sFormName, strExportPath & "\" & strFileName, "", "", "", "", "", "", "", "", "", "", "", "Export", False) = False Then
                gf_ExportTemplate = False
                Exit Function
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex.Message, _
                                       MessageBoxButtons.OK, _
                                       MessageBoxIcon.Warning, False)
            gf_ExportTemplate = False
        End Try
    End Function

    ''' <summary>
    ''' Empties the eight export tables and rebuilds their columns. The main table's captions match
    ''' the headers that gf_ValidateExcelColumnName expects, so an exported file can be imported
    ''' again. Exceptions are caught and ignored here.
    ''' </summary>
    Private Sub gf_ClearDatatable()
        Try
            dtExportMain.Rows.Clear()
            dtExportMain.Columns.Clear()

            dtExportAccType.Rows.Clear()
            dtExportAccType.Columns.Clear()

            dtExportAcc.Rows.Clear()
            dtExportAcc.Columns.Clear()

            dtExportIncExp.Rows.Clear()
            dtExportIncExp.Columns.Clear()

            dtExportSysAcc.Rows.Clear()
            dtExportSysAcc.Columns.Clear()

            dtExportBizSource.Rows.Clear()
            dtExportBizSource.Columns.Clear()

            dtExportLoc.Rows.Clear()
            dtExportLoc.Columns.Clear()

            dtExportDepart.Rows.Clear()
            dtExportDepart.Columns.Clear()

            With dtExportMain
                ' Add returns the new column, so the caption is set in the same statement; the
                ' caption, not the column name, is what the import compares.
                .Columns.Add("TBCode", Type.GetType("System.String")).Caption = "TB Code"
                .Columns.Add("TBDesc", Type.GetType("System.String")).Caption = "TB Description"
                .Columns.Add("AccType", Type.GetType("System.String")).Caption = "Acc Type"
                .Columns.Add("AccCat", Type.GetType("System.String")).Caption = "Acc Category"
                .Columns.Add("ExpCode", Type.GetType("System.String")).Caption = "Exp Code"
                .Columns.Add("ExpDesc", Type.GetType("System.String")).Caption = "Exp Description"
                .Columns.Add("BizSource", Type.GetType("System.String")).Caption = "Business Source"
                .Columns.Add("Location", Type.GetType("System.String")).Caption = "Location"
                .Columns.Add("Department", Type.GetType("System.String")).Caption = "Department"
            End With

            With dtExportAccType
                .Columns.Add("Description", Type.GetType("System.String"))
            End With

            With dtExportAcc
                .Columns.Add("Description", Type.GetType("System.String"))
                .Columns.Add("GroupType", Type.GetType("System.String"))
            End With

            With dtExportIncExp
                .Columns.Add("AccCategory", Type.GetType("System.String"))
                .Columns.Add("ExpCode", Type.GetType("System.String"))
                .Columns.Add("ExpDescription", Type.GetType("System.String"))
            End With

            With dtExportSysAcc
                .Columns.Add("Description", Type.GetType("System.String"))
                .Columns.Add("GroupType", Type.GetType("System.String"))
            End With

            With dtExportBizSource
                .Columns.Add("Code", Type.GetType("System.String"))
                .Columns.Add("Description", Type.GetType("System.String"))
            End With

            With dtExportLoc
                .Columns.Add("Code", Type.GetType("System.String"))
                .Columns.Add("Description", Type.GetType("System.String"))
            End With

            With dtExportDepart
                .Columns.Add("Code", Type.GetType("System.String"))
                .Columns.Add("Description", Type.GetType("System.String"))
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs Finproc_Trx_AR_COAMappingRetrieve and copies its result sets into the class-level
    ''' export tables. Exactly eight result sets are required; any other count returns False before
    ''' anything is copied.
    ''' </summary>
    Private Function gf_InitializeExportDataTable() As Boolean
        Try
            gf_InitializeExportDataTable = True
            Dim lDataSet As New DataSet

            '================================================================================
            Dim pCompanyID As New SqlParameter("@CompanyID", SqlDbType.Int)
            Dim sSQL As String
            Dim iCounter As Integer

            sSQL = "Finproc_Trx_AR_COAMappingRetrieve"
            pCompanyID.Value = gCompanyID

            lDataSet = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, sSQL, pCompanyID)
            With lDataSet
                ' Result sets are named by position, main mapping first and then the seven lookup
                ' lists, so the copy below can find them by name.
                If .Tables.Count > 0 Then
                    '============================================================================================
                    If .Tables.Count = 8 Then
                        For iCounter = 0 To .Tables.Count - 1
                            If iCounter = 0 Then
                                .Tables(iCounter).TableName = "dtExportMain"
                            End If

                            If iCounter = 1 Then
                                .Tables(iCounter).TableName = "dtExportAccType"
                            End If

                            If iCounter = 2 Then
                                .Tables(iCounter).TableName = "dtExportAcc"
                            End If

                            If iCounter = 3 Then
                                .Tables(iCounter).TableName = "dtExportIncExp"
                            End If

                            If iCounter = 4 Then
                                .Tables(iCounter).TableName = "dtExportSysAcc"
                            End If

                            If iCounter = 5 Then
                                .Tables(iCounter).TableName = "dtExportBizSource"
                            End If

                            If iCounter = 6 Then
                                .Tables(iCounter).TableName = "dtExportLoc"
                            End If

                            If iCounter = 7 Then
                                .Tables(iCounter).TableName = "dtExportDepart"
                            End If
                        Next
                    Else
                        gf_InitializeExportDataTable = False
                        Exit Function
                    End If
                Else
                    gf_InitializeExportDataTable = False
                    Exit Function
                End If
            End With
            '============================================================================================

            With lDataSet
                ' Rows are copied column by column into the class-level tables rather than
                ' replacing them. lDSExport keeps the tables it already holds, with the captions
                ' set in gf_ClearDatatable, and the report reads those tables.
                If .Tables.Count > 0 Then
                    With .Tables(.Tables.IndexOf("dtExportMain"))
                        If .Rows.Count > 0 Then
                            Dim drExportMain As DataRow
                            For i As Integer = 0 To .Rows.Count - 1
                                drExportMain = dtExportMain.NewRow
                                drExportMain("TBCode") = .Rows(i)("TBCode")
                                drExportMain("TBDesc") = .Rows(i)("TBDesc")
                                drExportMain("AccType") = .Rows(i)("AccType")

                                drExportMain("AccCat") = .Rows(i)("AccCat")
                                drExportMain("ExpCode") = .Rows(i)("ExpCode")
                                drExportMain("ExpDesc") = .Rows(i)("ExpDesc")
                                drExportMain("BizSource") = .Rows(i)("BizSource")
                                drExportMain("Location") = .Rows(i)("Location")
                                drExportMain("Department") = .Rows(i)("Department")
                                dtExportMain.Rows.Add(drExportMain)
                            Next
                        End If
                    End With

                    With .Tables(.Tables.IndexOf("dtExportAccType"))
                        If .Rows.Count > 0 Then
                            Dim drExportAccType As DataRow
                            For i As Integer = 0 To .Rows.Count - 1
                                drExportAccType = dtExportAccType.NewRow
                                drExportAccType("Description") = .Rows(i)("Description")

                                dtExportAccType.Rows.Add(drExportAccType)
                            Next
                        End If
                    End With

                    With .Tables(.Tables.IndexOf("dtExportAcc"))
                        If .Rows.Count > 0 Then
                            Dim drExportAcc As DataRow
                            For i As Integer = 0 To .Rows.Count - 1
                                drExportAcc = dtExportAcc.NewRow
                                drExportAcc("Description") = .Rows(i)("Description")
                                drExportAcc("GroupType") = .Rows(i)("GroupType")

                                dtExportAcc.Rows.Add(drExportAcc)
                            Next
                        End If
                    End With

                    With .Tables(.Tables.IndexOf("dtExportIncExp"))
                        If .Rows.Count > 0 Then
                            Dim drExportIncExp As DataRow
                            For i As Integer = 0 To .Rows.Count - 1
                                drExportIncExp = dtExportIncExp.NewRow
                                drExportIncExp("AccCategory") = .Rows(i)("AccCategory")
                                drExportIncExp("ExpCode") = .Rows(i)("ExpCode")
                                drExportIncExp("ExpDescription") = .Rows(i)("ExpDescription")

                                dtExportIncExp.Rows.Add(drExportIncExp)
                            Next
                        End If
                    End With

                    With .Tables(.Tables.IndexOf("dtExportSysAcc"))
                        If .Rows.Count > 0 Then
                            Dim drExportSysAcc As DataRow
                            For i As Integer = 0 To .Rows.Count - 1
                                drExportSysAcc = dtExportSysAcc.NewRow
                                drExportSysAcc("Description") = .Rows(i)("Description")
                                drExportSysAcc("GroupType") = .Rows(i)("GroupType")

                                dtExportSysAcc.Rows.Add(drExportSysAcc)
                            Next
                        End If
                    End With

                    With .Tables(.Tables.IndexOf("dtExportBizSource"))
                        If .Rows.Count > 0 Then
                            Dim drExportBizSource As DataRow
                            For i As Integer = 0 To .Rows.Count - 1
                                drExportBizSource = dtExportBizSource.NewRow
                                drExportBizSource("Code") = .Rows(i)("Code")
                                drExportBizSource("Description") = .Rows(i)("Description")

                                dtExportBizSource.Rows.Add(drExportBizSource)
                            Next
                        End If
                    End With

                    With .Tables(.Tables.IndexOf("dtExportLoc"))
                        If .Rows.Count > 0 Then
                            Dim drExportLoc As DataRow
                            For i As Integer = 0 To .Rows.Count - 1
                                drExportLoc = dtExportLoc.NewRow
                                drExportLoc("Code") = .Rows(i)("Code")
                                drExportLoc("Description") = .Rows(i)("Description")

                                dtExportLoc.Rows.Add(drExportLoc)
                            Next
                        End If
                    End With

                    With .Tables(.Tables.IndexOf("dtExportDepart"))
                        If .Rows.Count > 0 Then
                            Dim drExportDepart As DataRow
                            For i As Integer = 0 To .Rows.Count - 1
                                drExportDepart = dtExportDepart.NewRow
                                drExportDepart("Code") = .Rows(i)("Code")
                                drExportDepart("Description") = .Rows(i)("Description")

                                dtExportDepart.Rows.Add(drExportDepart)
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

    ''' <summary>
    ''' Opens the exported workbook through interop, renames Sheet1 to Sheet8 to the names held in
    ''' the worksheet-name fields, adds a bold title to each lookup sheet, turns on gridlines,
    ''' freezes panes and saves. Returns True only after a successful save; if a sheet name is
    ''' missing or any call throws, Excel is closed and False is returned.
    ''' </summary>
    Private Function gf_ChangeWorksheetName(ByRef strExportPath As String, ByRef strFileName As String) As Boolean
        Dim xlsExcel As New Excel.Application
        Dim xlsWorkBook As Excel.Workbook
        Dim xlsWorkSheet As Excel.Worksheet
        Dim xlsAddCOAWorkSheet As Excel.Worksheet
        Dim xlsAccTypeWorkSheet As Excel.Worksheet
        Dim xlsAccCateWorkSheet As Excel.Worksheet
        Dim xlsIncomeExpenseWorkSheet As Excel.Worksheet
        Dim xlsSysAccWorkSheet As Excel.Worksheet
        Dim xlsBizSourceWorkSheet As Excel.Worksheet
        Dim xlsLocWorkSheet As Excel.Worksheet
        Dim xlsDepartWorkSheet As Excel.Worksheet

        Try
            ' The path is rebuilt the same way gf_ExportTemplate builds it for the overwrite
            ' check.
            xlsWorkBook = xlsExcel.Workbooks.Open(strExportPath & "\" & strFileName & ".xls")

            'Rename WorkSheet Name
            '===================================================================================================================
            xlsAddCOAWorkSheet = CType(xlsWorkBook.Sheets.Item("Sheet1"), Excel.Worksheet)
            ' The first sheet becomes the import sheet. It keeps its header row as rendered, so
            ' the import can read it unchanged.
            xlsAddCOAWorkSheet.Name = strAddCOAWsName
            xlsAddCOAWorkSheet.Tab.ColorIndex = 6

            '===================================================================================================================
            xlsAccTypeWorkSheet = CType(xlsWorkBook.Sheets.Item("Sheet2"), Excel.Worksheet)
            ' Each lookup sheet drops its first rendered row, then gets a title row and a blank
            ' row inserted above. The rendered row 2 ends up in row 3: after the delete it is row
            ' 1, the first insert moves it to row 2, and the second insert moves it to row 3. Data
            ' therefore start at row 4, which matches the A4 and B4 freeze cells below.
            With xlsAccTypeWorkSheet
                .Range("A1", "A1").EntireRow.Delete
                .Name = strAccTypeWsName
                .Range("A1").EntireRow.Insert()
                .Range("A1").EntireRow.WrapText = False
                .Cells(1, 1) = "Acc Type List"
                .Cells(1, 1).Font.Bold = True
                .Range("A2").EntireRow.Insert()
            End With

            '===================================================================================================================
            xlsAccCateWorkSheet = CType(xlsWorkBook.Sheets.Item("Sheet3"), Excel.Worksheet)
            With xlsAccCateWorkSheet
                .Range("A1", "A1").EntireRow.Delete
                .Name = strAccWsName
                .Range("A1").EntireRow.Insert()
                .Range("A1").EntireRow.WrapText = False
                .Cells(1, 1) = "Acc Category List"
                .Cells(1, 1).Font.Bold = True
                .Range("A2").EntireRow.Insert()
            End With

            '===================================================================================================================
            xlsIncomeExpenseWorkSheet = CType(xlsWorkBook.Sheets.Item("Sheet4"), Excel.Worksheet)
            With xlsIncomeExpenseWorkSheet
                .Range("A1", "A1").EntireRow.Delete
                .Name = strIncExpWsName
                .Range("A1").EntireRow.Insert()
                .Range("A1").EntireRow.WrapText = False
                .Cells(1, 1) = "Income & Expenditure Setup List"
                .Cells(1, 1).Font.Bold = True
                .Range("A2").EntireRow.Insert()
            End With

            '===================================================================================================================
            xlsSysAccWorkSheet = CType(xlsWorkBook.Sheets.Item("Sheet5"), Excel.Worksheet)
            With xlsSysAccWorkSheet
                .Range("A1", "A1").EntireRow.Delete
                .Name = strSysAccWsName
                .Range("A1").EntireRow.Insert()
                .Range("A1").EntireRow.WrapText = False
                .Cells(1, 1) = "System Acc Category List"
                .Cells(1, 1).Font.Bold = True
                .Range("A2").EntireRow.Insert()
            End With

            '===================================================================================================================
            xlsBizSourceWorkSheet = CType(xlsWorkBook.Sheets.Item("Sheet6"), Excel.Worksheet)
            With xlsBizSourceWorkSheet
                .Range("A1", "A1").EntireRow.Delete
                .Name = strBizSourceWsName
                .Range("A1").EntireRow.Insert()
                .Range("A1").EntireRow.WrapText = False
                .Cells(1, 1) = "AR Business Source List"
                .Cells(1, 1).Font.Bold = True
                .Range("A2").EntireRow.Insert()
            End With

            '===================================================================================================================
            xlsLocWorkSheet = CType(xlsWorkBook.Sheets.Item("Sheet7"), Excel.Worksheet)
            With xlsLocWorkSheet
                .Range("A1", "A1").EntireRow.Delete
                .Name = strLocWsName
                .Range("A1").EntireRow.Insert()
                .Range("A1").EntireRow.WrapText = False
                .Cells(1, 1) = "AR Location List"
                .Cells(1, 1).Font.Bold = True
                .Range("A2").EntireRow.Insert()
            End With

            '===================================================================================================================
            xlsDepartWorkSheet = CType(xlsWorkBook.Sheets.Item("Sheet8"), Excel.Worksheet)
            With xlsDepartWorkSheet
                .Range("A1", "A1").EntireRow.Delete
                .Name = strDepartWsName
                .Range("A1").EntireRow.Insert()
                .Range("A1").EntireRow.WrapText = False
                .Cells(1, 1) = "AR Department List"
                .Cells(1, 1).Font.Bold = True
                .Range("A2").EntireRow.Insert()
            End With


            '===================================================================================================================


            For Each xlsWorkSheet In xlsWorkBook.Worksheets
                ' Gridlines are a window setting that applies to the active sheet, so each sheet
                ' is activated in turn to switch them on.
                xlsWorkSheet.Activate()
                xlsExcel.ActiveWindow.DisplayGridlines = True
            Next

            ' The COA sheet is frozen at C2, below its single header row. The lookup sheets are
            ' frozen at row 4, after the title, blank and header rows built above; sheets that
            ' start with a code column use column B.
            pclsTARAutomationARItem.gf_FreezePanel("C2", xlsAddCOAWorkSheet, xlsExcel, xlsWorkBook)
            pclsTARAutomationARItem.gf_FreezePanel("A4", xlsAccTypeWorkSheet, xlsExcel, xlsWorkBook)
            pclsTARAutomationARItem.gf_FreezePanel("A4", xlsAccCateWorkSheet, xlsExcel, xlsWorkBook)
            pclsTARAutomationARItem.gf_FreezePanel("B4", xlsIncomeExpenseWorkSheet, xlsExcel, xlsWorkBook)
            pclsTARAutomationARItem.gf_FreezePanel("A4", xlsSysAccWorkSheet, xlsExcel, xlsWorkBook)
            pclsTARAutomationARItem.gf_FreezePanel("B4", xlsBizSourceWorkSheet, xlsExcel, xlsWorkBook)
            pclsTARAutomationARItem.gf_FreezePanel("B4", xlsLocWorkSheet, xlsExcel, xlsWorkBook)
            pclsTARAutomationARItem.gf_FreezePanel("B4", xlsDepartWorkSheet, xlsExcel, xlsWorkBook)

            ' Selecting the COA sheet before saving makes it the sheet shown when the file is
            ' opened, and turning off alerts keeps Excel from prompting during the save.
            xlsAddCOAWorkSheet.Select()
            xlsExcel.DisplayAlerts = False
            xlsWorkBook.Save()
            gf_ChangeWorksheetName = True

            ' Excel is closed on success as well, so no interop process is left running after the
            ' export.
            clsExtended.gf_KillExcelProcess(xlsExcel, xlsWorkBook)

        Catch ex As Exception
            ' Alerts are turned off before closing so Excel does not show a save prompt for the
            ' half-changed workbook; the function result stays at its default False.
            xlsExcel.DisplayAlerts = False
            clsExtended.gf_KillExcelProcess(xlsExcel, xlsWorkBook)
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

#End Region

End Class
