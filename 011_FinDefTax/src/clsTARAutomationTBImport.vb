Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports System.Math
Imports System.Text.RegularExpressions
''' <summary>
''' Imports a trial balance from the "TB" worksheet of an Excel workbook into the database for the
''' current company, fiscal year and selected period, and can also copy out a blank template for
''' users to fill in. gf_Validate is meant to run before gf_ImportTB or gf_ExportTemplate.
''' gf_ImportTB checks the workbook, reads its rows, validates headers, cells and COA mapping, and
''' then saves everything in one transaction. Cell errors are written back into the user's workbook
''' as an error sheet.
''' </summary>
Public Class clsTARAutomationTBImport
    Inherits clsData
    ''' <summary>
    ''' Shared helper that supplies the Excel plumbing used here: shaping the error log, finding the
    ''' last row, deleting and exporting the error sheet, reading a sheet into a DataSet, and
    ''' logging per-cell errors.
    ''' </summary>
    Private pclsTARAutomationARItem As New clsTARAutomationARItem
    ''' <summary>
    ''' Table type name passed to gf_BuildDatatable so that the error log gets the columns the
    ''' helper's export expects.
    ''' </summary>
    Private strDataTableTypeError As String = "Error"
    ''' <summary>
    ''' Name of the worksheet that cell errors are exported to; it is also quoted in the failure
    ''' message so the user knows where to look.
    ''' </summary>
    Private strErrorWsNme As String = "ErrorList"
    ''' <summary>
    ''' The only worksheet an import reads from. It is matched case-insensitively when opened
    ''' through Interop, and "$" is appended to it for the data-connection read.
    ''' </summary>
    Private strARTBWsName As String = "TB"

#Region "Inheritance"
    ''' <summary>
    ''' These inherited overrides have empty bodies, so each returns its type's default value (False
    ''' or Nothing). The working entry points are the overloaded gf_Validate, gf_ImportTB and
    ''' gf_ExportTemplate.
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

    ''' <summary>
    ''' Checks the form before an export (blnImport False) or an import (blnImport True) and stops
    ''' at the first failure. A blank location always fails. The export path then needs an AR
    ''' profile, and a file name unless the default-name box is ticked. The import path needs a
    ''' period (except for "YEAR" year types) and COA mapping rows, and then applies the
    ''' later-period and duplicate rules. Exceptions are reported and give False.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef txtDefaultLoc As DrateTix.FMerge_TextBox, ByRef blnImport As Boolean, ByRef chkDefaultName As CheckBox, ByRef txtFileName As DrateTix.FMerge_TextBox, ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef chkAllowReimport As CheckBox) As Boolean
        Try
            ' Starts as True so that any path reaching the end without an early Return counts as
            ' valid.
            gf_Validate = True
            Dim sFiscalPeriod As String
            ErrorProvider.Clear()
            If txtDefaultLoc.Text.Trim = "" Then
                ErrorProvider.SetError(txtDefaultLoc, clsError.resourcesError.GetString("LocationBlank"))
                Return False
            End If


            ' These checks apply to the export path only; the import path never looks at the
            ' profile or the file name.
            If blnImport = False Then
                'Check availability of AR profile for Automation
                If gf_DetermineIsARProfileExists() = False Then
                    ErrorProvider.SetError(txtFileName, clsError.resourcesError.GetString("NoARProfile"))
                    Return False
                ElseIf chkDefaultName.Checked = False And txtFileName.Text.Trim = "" Then
                    ErrorProvider.SetError(txtFileName, clsError.resourcesError.GetString("ErrFileName"))
                    Return False
                End If
            End If

            If blnImport = True Then
                ' When the transaction year type is "YEAR", a blank period is allowed; every other
                ' type must pick one.
                If gTransactionYearType <> "YEAR" Then
                    If cboPeriod.Text.Trim = "" Then
                        ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                        Return False
                    End If
                End If

                'Check whether COA Mapping is setup.
                If gf_CheckIsCOAMappingExits() = False Then
                    Return False
                End If

                ' The fiscal month of the selected period drives both the later-period check and
                ' the duplicate check below.
                sFiscalPeriod = cboPeriod.Text("FiscalMonth")
                ' When no later period of the current year has been imported yet, only a duplicate
                ' for this same period matters. Ticking the reimport box lets an existing period
                ' be replaced, because gf_SaveTBImport deletes that period's rows before
                ' inserting.
                If gf_VerifyNextPeriodExits(sFiscalPeriod) = False Then
                    If gf_CheckDuplicateTB(sFiscalPeriod) = True Then
                        If chkAllowReimport.Checked = False Then
                            gclsError.gf_ErrorHandler("TBExits", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                            Return False
                        End If
                    End If
                Else
                    'Check whether next Period exits for the same fiscalYear
                    Dim Result As DialogResult
                    ' A later period already holds an import, so the user must accept two
                    ' OK/Cancel prompts in turn. Cancelling either one returns False. After both
                    ' are accepted, the same duplicate and reimport rule applies.
                    Result = gclsError.gf_ErrorHandler("NextPeriodImportTB", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, True)
                    If Result = Windows.Forms.DialogResult.OK Then
                        Result = gclsError.gf_ErrorHandler("ConfirmProcess", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, True)
                        If Result = Windows.Forms.DialogResult.OK Then
                            If gf_CheckDuplicateTB(sFiscalPeriod) = True Then
                                If chkAllowReimport.Checked = False Then
                                    gclsError.gf_ErrorHandler("TBExits", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                                    Return False
                                End If
                            End If
                        Else
                            Return False
                        End If

                    Else
                        Return False
                    End If

                End If

            End If

        Catch ex As Exception
            ' Any unexpected error makes the form invalid; the error is reported without stopping
            ' the application.
            gf_Validate = False
            gclsError.gf_ErrorHandler(ex, False)
        End Try

    End Function

    ''' <summary>
    ''' Returns True when the company has at least one row in Trx_AR_COAMapping. When the query
    ''' returns an empty table, it warns the user and returns False. When no table comes back at
    ''' all, it returns False silently. Errors are reported and give False.
    ''' </summary>
    Private Function gf_CheckIsCOAMappingExits() As Boolean
        Try
            gf_CheckIsCOAMappingExits = True

            Dim dsPeriod As New DataSet
            Dim sSQLCmd As String

            ' Any mapping row counts; codes are matched one by one later in
            ' gf_ValidatedCOAMapping.
            sSQLCmd = "SELECT * FROM Trx_AR_COAMapping WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "'"
            dsPeriod = gf_ExecuteDataset(sSQLCmd)

            With dsPeriod
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_CheckIsCOAMappingExits = True
                        Else
                            gclsError.gf_ErrorHandler("COAMappingNotFound", MessageBoxButtons.OK, MessageBoxIcon.Warning, True)
                            gf_CheckIsCOAMappingExits = False
                        End If
                    End With
                Else
                    gf_CheckIsCOAMappingExits = False
                End If
            End With

        Catch ex As Exception
            gf_CheckIsCOAMappingExits = False
            gclsError.gf_ErrorHandler(ex, True)

        End Try
    End Function

    ''' <summary>
    ''' Works in two steps. It first finds the smallest fiscal month in the current year that is
    ''' greater than the chosen one, then asks whether Trx_AR_TBImport holds any row at that month
    ''' or later. Example: chosen month 3 with periods 1–12 gives 4, so any stored import for months
    ''' 4–12 returns True. Choosing the last period gives a NULL minimum and returns False. An error
    ''' returns False.
    ''' </summary>
    Private Function gf_VerifyNextPeriodExits(ByRef sFiscalPeriod As String) As Boolean
        Try
            Dim dsPeriod As New DataSet
            Dim sSQLCmd As String

            sSQLCmd = "SELECT MIN(CAST(FiscalMonth AS INT)) AS MaxFiscalPeriod FROM M_Period A WITH (NOLOCK) INNER JOIN M_Year B WITH (NOLOCK) ON B.FiscalYear = A.FiscalYear WHERE A.CompanyID = '" & gCompanyID & "' AND B.CompanyID = '" & gCompanyID & "' AND       B.FiscalYear = '" & gCurrentYear & "' AND CAST(A.FiscalMonth AS INT) > '" & sFiscalPeriod & "'"
            dsPeriod = gf_ExecuteDataset(sSQLCmd)

            With dsPeriod
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' A NULL minimum means the chosen month is the last one in the year,
                            ' so no later import can exist.
                            If (IsDBStrNull(.Rows(0).Item("MaxFiscalPeriod")) <> "") Then
                                sSQLCmd = "SELECT * FROM Trx_AR_TBImport WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND FiscalYear = '" + gCurrentYear + "' AND " & _
                               "      CAST(FiscalMonth AS INT) >= '" & .Rows(0).Item("MaxFiscalPeriod") & "'"

                                dsPeriod = gf_ExecuteDataset(sSQLCmd)

                                If dsPeriod.Tables.Count > 0 Then
                                    If dsPeriod.Tables(0).Rows.Count > 0 Then
                                        gf_VerifyNextPeriodExits = True
                                    Else
                                        gf_VerifyNextPeriodExits = False
                                    End If
                                Else
                                    gf_VerifyNextPeriodExits = False
                                End If
                            Else
                                gf_VerifyNextPeriodExits = False
                            End If

                        Else
                            gf_VerifyNextPeriodExits = False
                        End If
                    End With
                Else
                    ' When the first query returns no table, the result is True, which sends
                    ' gf_Validate into its two confirmation prompts rather than passing straight
                    ' through.
                    gf_VerifyNextPeriodExits = True
                End If
            End With

        Catch ex As Exception
            gf_VerifyNextPeriodExits = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Returns True when an import is already stored for the same company, current year and fiscal
    ''' month. When no table is returned, or the query throws, the result keeps the Boolean default
    ''' of False.
    ''' </summary>
    Private Function gf_CheckDuplicateTB(ByVal sFiscalPeriod As String) As Boolean
        Try
            Dim dsTB As New DataSet
            Dim sSQLCmd As String

            'Check trial balance import is done for the same fiscalYear and Period
            sSQLCmd = "SELECT * FROM Trx_AR_TBImport WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND FiscalYear = '" + gCurrentYear + "' AND " & _
               "      CAST(FiscalMonth AS INT) = '" & sFiscalPeriod & "'"

            dsTB = gf_ExecuteDataset(sSQLCmd)

            With dsTB
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_CheckDuplicateTB = True
                        Else
                            gf_CheckDuplicateTB = False
                        End If
                    End With
                End If

            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)

        End Try

    End Function

    ''' <summary>
    ''' Runs the whole import and reports progress as 5+5+25+15+20+15 percent before setting 100.
    ''' Excel Interop is used only to confirm the TB sheet, count its rows and remove an old error
    ''' sheet; Excel is then closed before the data is read through a connection. Every failure
    ''' resets progress to 0 and returns False. Database writes start only after all validation
    ''' passes, and they run inside one transaction that is rolled back if any step fails.
    ''' </summary>
    Public Function gf_ImportTB(ByRef txtDefaultLoc As DrateTix.FMerge_TextBox, ByRef ErrorProvider As ErrorProvider, ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef ProgressBar As ProgressBar, ByRef sFormName As String) As Boolean

        Dim oXLApp As Excel.Application = Nothing
        Dim oXLWb As Excel.Workbook = Nothing
        Try
            gf_ImportTB = True
            Dim dtblTB As New DataTable 'Final Table to insert into table
            Dim dtblErrorLog As DataTable 'Error Table
            Dim dtblExpValidated As New DataTable 'Validated Table
            Dim dtblMissingMap As New DataTable 'Store COA Missing data from Trx_AR_COAMapping table.
            Dim blnFound As Boolean
            Dim bValidate As Boolean = True
            Dim lExcelDataset As New DataSet
            Dim lTotalRecord As Int32
            Dim blnAllowImport As Boolean
            Dim sFiscalPeriod As String
            Dim svarLocation As Object
            Dim tblErrorLog As New DataTable

            blnAllowImport = False
            sFiscalPeriod = cboPeriod.Text("FiscalMonth")
            svarLocation = txtDefaultLoc.Text.Trim()

            ProgressBar.Maximum = 100
            ProgressBar.Value = 0
            ' The error log is emptied of rows and columns before the helper shapes it, so it
            ' holds only this run's errors.
            tblErrorLog.Rows.Clear()
            tblErrorLog.Columns.Clear()

            pclsTARAutomationARItem.gf_BuildDatatable(tblErrorLog, strDataTableTypeError)

            ' Creates the aggregate table to save, the per-account-group table, and the list of
            ' unmapped codes.
            gf_BuildImportDataTable(dtblTB, dtblExpValidated, dtblMissingMap)

            oXLApp = New Excel.Application
            Dim oXLWs As Excel.Worksheet

            ' Keeps the automation instance from showing prompts or answering requests from other
            ' applications while the workbook is inspected.
            oXLApp.DisplayAlerts = False
            oXLApp.IgnoreRemoteRequests = True

            ' The location text box holds the full path of the workbook, not only a folder.
            oXLWb = oXLApp.Workbooks.Open(svarLocation)
            'Check Excel file format.'
            For Each oXLWs In oXLWb.Worksheets

                ' oXLWs keeps pointing at the matched sheet after Exit For, and gf_FindLastRow
                ' receives it below.
                If oXLWs.Name.ToLower = strARTBWsName.ToLower Then

                    blnAllowImport = True
                    Exit For

                End If
            Next

            ' A workbook without a "TB" sheet is rejected as the wrong file, and Excel is closed
            ' before returning.
            If blnAllowImport = False Then
                gclsError.gf_ErrorHandler("InvalidIncorrectFile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                gf_KillExcelProcess(oXLApp, oXLWb)
                Return False
            End If
            'Find the last row
            lTotalRecord = pclsTARAutomationARItem.gf_FindLastRow(oXLApp, oXLWb, oXLWs, strARTBWsName)

            ' A row count of zero means there is nothing to import, so Excel is closed and the
            ' method returns False.
            If lTotalRecord = 0 Then
                gclsError.gf_ErrorHandler("NoData", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                gf_ImportTB = False
                gf_KillExcelProcess(oXLApp, oXLWb)
                Exit Function
            End If

            'Delete error sheet if exist before create.
            pclsTARAutomationARItem.gf_DeleteErrorWs(oXLApp, oXLWb, oXLWs, svarLocation, strErrorWsNme)
            gf_KillExcelProcess(oXLApp, oXLWb)
            oXLApp = Nothing

            ProgressBar.Increment(5)
            Application.DoEvents()

            ' Reads the TB sheet into lExcelDataset, bounded by the row count found above. If
            ' nothing is found, the method returns False without showing a message here.
            blnFound = pclsTARAutomationARItem.gf_ExcelConnection(svarLocation, strARTBWsName & "$", lExcelDataset, lTotalRecord, "D")

            If blnFound = True Then
                'Check whether excel column name and data type are in correct format.
                bValidate = gf_ValidateExcelColumnName(lExcelDataset)
                If bValidate = False Then
                    gclsError.gf_ErrorHandler("InvalidIncorrectFile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                    ProgressBar.Value = 0
                    gf_ImportTB = False
                    Exit Function
                End If
                'excel check ===========================================
                ProgressBar.Increment(5)
                Application.DoEvents()

                ' Cell-level checks run first. Any failure exports the log to the ErrorList sheet
                ' and stops before the COA lookups.
                bValidate = pf_ImportARTBImportExcelValidation(lExcelDataset, tblErrorLog)
                If bValidate = False Then
                    pclsTARAutomationARItem.gf_ExportErrorWorkSheet(svarLocation, tblErrorLog, strARTBWsName, strErrorWsNme, False)
                    gclsError.gf_ErrorHandler("Import failed. One or more cells contain error." & vbCrLf & vbCrLf & "(Note: Please refer to """ & strErrorWsNme & """ worksheet for list of cells with errors.)", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    ProgressBar.Value = 0
                    gf_ImportTB = False
                    Exit Function
                End If

                ProgressBar.Increment(25)
                Application.DoEvents()

                'End of validate data Excel ==================================

                'Business validation in excel
                tblErrorLog.Rows.Clear() 'clear data.
                ' Both logs are cleared so the business pass records only its own mapping errors
                ' and unmapped codes.
                dtblMissingMap.Rows.Clear()

                ' Looks up each code's mapping and sums the amounts into dtblTB. A false result
                ' means at least one code has no mapping.
                bValidate = gf_ValidatedImportTBExcel(lExcelDataset, tblErrorLog, dtblTB, dtblExpValidated, dtblMissingMap, strARTBWsName)
                If bValidate = False Then
                    ' Unmapped codes are added to the user's workbook as a Missing_COA sheet
                    ' before the ErrorList sheet is exported.
                    If dtblMissingMap.Rows.Count > 0 Then gf_LoadMissingCOAReport(svarLocation, dtblMissingMap)

                    pclsTARAutomationARItem.gf_ExportErrorWorkSheet(svarLocation, tblErrorLog, strARTBWsName, strErrorWsNme, False)
                    gclsError.gf_ErrorHandler("Import failed. One or more cells contain error." & vbCrLf & vbCrLf & "(Note: Please refer to """ & strErrorWsNme & """ worksheet for list of cells with errors.)", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    ProgressBar.Value = 0
                    gf_ImportTB = False
                    Exit Function
                End If

                ProgressBar.Increment(15)
                Application.DoEvents()

                ' Guards against saving nothing when the validation passes produced no aggregated
                ' rows.
                If dtblTB.Rows.Count = 0 Then
                    ProgressBar.Value = 0
                    gclsError.gf_ErrorHandler("NoNewRecordImport", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                    gf_ImportTB = False
                    Exit Function
                End If

                ProgressBar.Increment(20)
                Application.DoEvents()
                ' The audit record, the saved rows and the movement procedure either all commit or
                ' are all rolled back together.
                gf_BeginTrans()

                ' Records the import, with file path, year and period, in the audit trail inside
                ' the same transaction.
                If gf_AuditTrialInsert(sFormName, svarLocation, "", "", "", "", "", "", "", "", gCurrentYear, sFiscalPeriod, "", "Import", True) = False Then
                    gclsError.gf_ErrorHandler("Import failed.", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    ProgressBar.Value = 0
                    gf_RollbackTrans()
                    gf_ImportTB = False
                    Exit Function
                End If

                ' Replaces this period's stored trial balance with the aggregated rows.
                If gf_SaveTBImport(dtblTB, sFiscalPeriod) = False Then
                    ProgressBar.Value = 0
                    gf_RollbackTrans()
                    gf_ImportTB = False
                    Exit Function
                End If

                ProgressBar.Increment(15)
                Application.DoEvents()

                ' Runs the movement step only after the rows are saved, because it works from that
                ' period's stored import.
                If gf_InsertTrialBalance(sFiscalPeriod) = False Then
                    ProgressBar.Value = 0
                    gf_RollbackTrans()
                    gf_ImportTB = False
                    Exit Function
                End If
                gf_CommitTrans()

                ProgressBar.Value = 100
                Application.DoEvents()


            Else
                gf_ImportTB = False

            End If

        Catch ex As Exception
            ' Excel is still held only when the error came before it was closed; afterwards oXLApp
            ' is Nothing and this cleanup is skipped.
            If oXLApp IsNot Nothing Then gf_KillExcelProcess(oXLApp, oXLWb)
            gclsError.gf_ErrorHandler(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            gf_ImportTB = False
        End Try
    End Function

    ''' <summary>
    ''' Gives the three working tables their columns. dtblTB holds one row per trial-balance code.
    ''' dtblExpValidated holds one row per AccType/AccCat/Fin_AR_AccCode group. dtblMissingMap lists
    ''' unmapped codes with their descriptions. The tables must start without these columns, because
    ''' adding a column name a second time makes DataTable throw.
    ''' </summary>
    Private Sub gf_BuildImportDataTable(ByRef dtblTB As DataTable, ByRef dtblExpValidated As DataTable, ByRef dtblMissingMap As DataTable)

        With dtblTB
            .Columns.Add("TBCode", GetType(String))
            .Columns.Add("TBDescription", GetType(String))
            .Columns.Add("AccType", GetType(String))
            .Columns.Add("AccCat", GetType(String))
            .Columns.Add("Fin_AR_AccCode", GetType(String))
            ' Debit and Credit are Decimal so that sums of duplicate codes are added as decimal
            ' amounts.
            .Columns.Add("Debit", GetType(Decimal))
            .Columns.Add("Credit", GetType(Decimal))
        End With

        With dtblExpValidated
            .Columns.Add("AccType", GetType(String))
            .Columns.Add("AccCat", GetType(String))
            .Columns.Add("Fin_AR_AccCode", GetType(String))
            .Columns.Add("Debit", GetType(Decimal))
            .Columns.Add("Credit", GetType(Decimal))
        End With

        'Store COA missing data, for exporting purposes only.
        With dtblMissingMap
            .Columns.Add("Code", GetType(String))
            .Columns.Add("Description", GetType(String))
        End With

    End Sub

    ''' <summary>
    ''' Requires the first four column captions to be code, description, debit and credit, in that
    ''' order and in any casing, and renames each match to exact casing. The checks keep going after
    ''' a mismatch but the result stays False. A sheet with no data rows passes. Fewer than four
    ''' columns throws, which is caught and returns False. Columns after the fourth are not checked.
    ''' </summary>
    Private Function gf_ValidateExcelColumnName(ByRef lExcelDataset As DataSet) As Boolean

        Try
            gf_ValidateExcelColumnName = True

            With lExcelDataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then

                            If .Columns(0).Caption.ToString.ToLower <> "code" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(0).ColumnName = "Code"
                            End If

                            If .Columns(1).Caption.ToString.ToLower <> "description" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(1).ColumnName = "Description"
                            End If

                            If .Columns(2).Caption.ToString.ToLower <> "debit" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(2).ColumnName = "Debit"
                            End If

                            If .Columns(3).Caption.ToString.ToLower <> "credit" Then
                                gf_ValidateExcelColumnName = False
                            Else
                                .Columns(3).ColumnName = "Credit"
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
    ''' Checks every row and stops at the first error within that row (Code, then Description, then
    ''' Debit, then Credit), so each faulty row logs one error while all rows are still visited. The
    ''' row number logged is i + 1, and the columns are reported as A–D. Blank amounts are allowed.
    ''' A non-numeric amount logs code 3, and more than two decimal places logs code 29. Exceptions
    ''' return False without a message.
    ''' </summary>
    Private Function pf_ImportARTBImportExcelValidation(ByRef lExcelDataset As DataSet, ByRef tblErrorLog As DataTable) As Boolean
        Try
            Dim i As Integer
            Dim lRecordCount As Integer
            Dim blnValidate As Boolean
            pf_ImportARTBImportExcelValidation = True
            With lExcelDataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        lRecordCount = .Rows.Count - 1

                        ' An empty table shows NoData and fails here, because the caller treats
                        ' False as a cell error.
                        If lRecordCount = -1 Then
                            gclsError.gf_ErrorHandler("NoData", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                            pf_ImportARTBImportExcelValidation = False
                            Exit Function
                        End If

                        For i = 0 To lRecordCount
                            blnValidate = True
                            'Validate value for Code
                            If IsDBStrNull(.Rows(i).Item("Code")).Length = 0 Then
                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "A", i + 1, 0, "Code", "", "")
                                pf_ImportARTBImportExcelValidation = False
                                blnValidate = False
                            End If

                            'Validate value for Description
                            If blnValidate = True Then
                                If IsDBStrNull(.Rows(i).Item("Description")).Length = 0 Then
                                    pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "B", i + 1, 0, "Description", "", "")
                                    pf_ImportARTBImportExcelValidation = False
                                    blnValidate = False
                                End If
                            End If

                            'Validate value for Debit
                            If blnValidate = True Then
                                If IsDBStrNull(.Rows(i).Item("Debit")) <> "" Then
                                    If Not IsNumeric(.Rows(i).Item("Debit")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "C", i + 1, 3, "", "", "")
                                        pf_ImportARTBImportExcelValidation = False
                                        blnValidate = False
                                    Else
                                        ' The amount is split on "." to count decimal places.
                                        ' Example: "12.345" splits into "12" and "345", and three
                                        ' digits fail; "12.3" or "12" pass.
                                        Dim strArr() As String = Trim(IsDBStrNull(.Rows(i).Item("Debit"))).Split(".")
                                        If strArr.Length > 1 Then
                                            If strArr(1).Length > 2 Then
                                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "C", i + 1, 29, "", "", "")
                                                pf_ImportARTBImportExcelValidation = False
                                                blnValidate = False
                                            End If
                                        End If
                                    End If
                                End If

                            End If

                            'Validate value for Credit

                            If blnValidate = True Then
                                If IsDBStrNull(.Rows(i).Item("Credit")) <> "" Then
                                    If Not IsNumeric(.Rows(i).Item("Credit")) Then
                                        pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "D", i + 1, 3, "", "", "")
                                        pf_ImportARTBImportExcelValidation = False
                                        blnValidate = False
                                    Else
                                        Dim strArr() As String = Trim(IsDBStrNull(.Rows(i).Item("Credit"))).Split(".")
                                        If strArr.Length > 1 Then
                                            If strArr(1).Length > 2 Then
                                                pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "D", i + 1, 29, "", "", "")
                                                pf_ImportARTBImportExcelValidation = False
                                                blnValidate = False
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
            pf_ImportARTBImportExcelValidation = False

        End Try
    End Function

    ''' <summary>
    ''' For each row, looks up the code's COA mapping. An unmapped code is added to dtblMissingMap
    ''' and logged against column A with code 30, and the loop continues so that every unmapped code
    ''' is collected. Mapped rows are summed into dtblTB by code, so two "1000" rows with debits 100
    ''' and 50 become one row with debit 150. They are also summed into dtblExpValidated by account
    ''' group. Errors are reported and return False.
    ''' </summary>
    Private Function gf_ValidatedImportTBExcel(ByRef lExcelDataset As DataSet, ByRef tblErrorLog As DataTable, ByRef dtblTB As DataTable, ByRef dtblExpValidated As DataTable, ByRef dtblMissingMap As DataTable, ByRef sOriWorksheetName As String) As Boolean

        Try
            gf_ValidatedImportTBExcel = True
            'Validate single cell in excel

            With lExcelDataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then

                            Dim i As Integer
                            Dim AccType As String
                            Dim AccCat As String
                            Dim Fin_AR_AccCode As String
                            Dim TBCode As String
                            Dim TBDescription As String
                            Dim blnValidate As Boolean
                            Dim dDebit As Double = 0
                            Dim dCredit As Double = 0
                            Dim sExpCode As String
                            Dim dtblRow As DataRow
                            Dim sDTColumn() As DataRow

                            ' The lookup outputs and amounts are reset on every row so that values
                            ' from a mapped row never carry into the next one.
                            For i = 0 To .Rows.Count - 1
                                blnValidate = True
                                AccType = ""
                                AccCat = ""
                                Fin_AR_AccCode = ""
                                TBCode = ""
                                TBDescription = ""
                                dDebit = 0
                                dCredit = 0

                                ' The earlier cell pass already guaranteed that Code and
                                ' Description are present.
                                TBCode = Trim(.Rows(i).Item("Code"))
                                TBDescription = Trim(.Rows(i).Item("Description"))

                                'Start validate each column business rule (data should be check here before proceed)
                                If gf_ValidatedCOAMapping(TBCode, AccType, AccCat, Fin_AR_AccCode) = False Then

                                    dtblRow = dtblMissingMap.NewRow
                                    dtblRow.Item("Code") = TBCode
                                    dtblRow.Item("Description") = TBDescription
                                    dtblMissingMap.Rows.Add(dtblRow)

                                    pclsTARAutomationARItem.ps_ImportExcelValidation(tblErrorLog, "A", i + 1, 30, "", "", "")
                                    gf_ValidatedImportTBExcel = False
                                    blnValidate = False

                                End If

                                ' Amounts are read for every row, but they are only used when the
                                ' code is mapped.
                                dDebit = IsDBNumberNull(.Rows(i).Item("Debit"))
                                dCredit = IsDBNumberNull(.Rows(i).Item("Credit"))


                                'Save in datatable for updating purposes
                                If blnValidate = True Then

                                    sExpCode = TBCode
                                    ' Apostrophes are doubled so the DataTable.Select filter stays
                                    ' valid. A code A'1 becomes the filter literal 'A''1'.
                                    sExpCode = sExpCode.Replace("'", "''")
                                    sDTColumn = dtblTB.Select("TBCode = '" & sExpCode & "'")

                                    If sDTColumn.Length = 0 Then
                                        dtblRow = dtblTB.NewRow
                                        dtblRow.Item("TBCode") = TBCode
                                        dtblRow.Item("TBDescription") = TBDescription
                                        dtblRow.Item("AccType") = AccType
                                        dtblRow.Item("AccCat") = AccCat
                                        dtblRow.Item("Fin_AR_AccCode") = Fin_AR_AccCode
                                        dtblRow.Item("Debit") = dDebit
                                        dtblRow.Item("Credit") = dCredit
                                        dtblTB.Rows.Add(dtblRow)
                                    Else
                                        ' A repeated code adds to the existing row's totals
                                        ' instead of creating a second row.
                                        sDTColumn(0).Item("Debit") = IsDBNumberNull(sDTColumn(0).Item("Debit")) + dDebit
                                        sDTColumn(0).Item("Credit") = IsDBNumberNull(sDTColumn(0).Item("Credit")) + dCredit
                                    End If

                                    'Save here for exporting to workings validated tab
                                    If AccCat <> "" Then
                                        ' The lookup turns a NULL Fin_AR_AccCode into "0", so rows
                                        ' without an account code, or without a category, are left
                                        ' out of the group totals.
                                        If Fin_AR_AccCode <> "0" Then
                                            sDTColumn = dtblExpValidated.Select("AccType = '" & AccType & "' AND AccCat = '" & AccCat & "' AND Fin_AR_AccCode = '" & Fin_AR_AccCode & "'")
                                            If sDTColumn.Length = 0 Then
                                                dtblRow = dtblExpValidated.NewRow
                                                dtblRow.Item("AccType") = AccType
                                                dtblRow.Item("AccCat") = AccCat
                                                dtblRow.Item("Fin_AR_AccCode") = Fin_AR_AccCode
                                                dtblRow.Item("Debit") = dDebit
                                                dtblRow.Item("Credit") = dCredit
                                                dtblExpValidated.Rows.Add(dtblRow)
                                            Else
                                                sDTColumn(0).Item("Debit") = IsDBNumberNull(sDTColumn(0).Item("Debit")) + dDebit
                                                sDTColumn(0).Item("Credit") = IsDBNumberNull(sDTColumn(0).Item("Credit")) + dCredit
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
            gf_ValidatedImportTBExcel = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks up one code for the current company and fills the three ByRef outputs from the first
    ''' matching row. It returns True only when a row exists; otherwise the outputs are left as they
    ''' were. Errors are rethrown, and the caller catches them and fails the whole business pass.
    ''' </summary>
    Private Function gf_ValidatedCOAMapping(ByRef sCode As String, ByRef sAccType As String, ByRef sAccCat As String, ByRef sFin_AR_AccCode As String) As Boolean
        Try
            Dim dsCOAMapping As DataSet
            Dim sSQLCmd As String

            Dim sCodeExp As String

            gf_ValidatedCOAMapping = False

            sSQLCmd = ""

            dsCOAMapping = New DataSet


            sCodeExp = sCode
            sCodeExp = sCodeExp.Replace("'", "''")

            ' ISNULL turns a missing Fin_AR_AccCode into 0, which the caller reads as the string
            ' "0".
            sSQLCmd = "SELECT AccType, AccCat, ISNULL(Fin_AR_AccCode,0) AS Fin_AR_AccCode FROM Trx_AR_COAMapping WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND Code = '" & sCodeExp & "' "

            dsCOAMapping = gf_ExecuteDataset(sSQLCmd)

            With dsCOAMapping
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sAccType = IsDBStrNull(.Rows(0).Item("AccType"))
                            sAccCat = IsDBStrNull(.Rows(0).Item("AccCat"))
                            sFin_AR_AccCode = IsDBStrNull(.Rows(0).Item("Fin_AR_AccCode"))
                            gf_ValidatedCOAMapping = True

                        End If
                    End With
                End If
            End With


        Catch ex As Exception
            gf_ValidatedCOAMapping = False
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Renders the unmapped codes through the COAMissingList report into a temporary .xls file in
    ''' the same folder as the user's workbook. It then copies columns A:B into a new Missing_COA
    ''' sheet at the end of that workbook, saves it, closes both Excel instances and deletes the
    ''' temporary file. It returns False when the workbook is locked or any step throws.
    ''' </summary>
    Private Function gf_LoadMissingCOAReport(ByRef strLocation As String, ByRef dtblMissingMap As DataTable) As Boolean
        Try
            gf_LoadMissingCOAReport = True

            Dim dsMissingCOA As New DataSet
            Dim objReportView As New Microsoft.Reporting.WinForms.ReportViewer
            Dim sReportName As String
            Dim sDesign As String
            Dim sStoredProcedure As String
            Dim sRptFormat As String
            Dim strExcelFile As String
            Dim strName As String

            strExcelFile = strLocation
            ' The last four characters of the path decide the report format: "xlsx" is kept as it
            ' is, and anything else becomes "xls".
            strName = Right(strExcelFile, 4)
            If strName = "xlsx" Then
                sRptFormat = strName
            Else
                sRptFormat = "xls"

            End If

            ' The caller's table moves into this DataSet, which fails if it already belongs to
            ' another DataSet. It is renamed to the same name passed to the report call as the
            ' data source name.
            dsMissingCOA.Tables.Add(dtblMissingMap)
            dsMissingCOA.Tables(0).TableName = "DS_Temp_Rpt_QuanliyingSummary"

            sDesign = "COAMissingList.rdlc"
            sStoredProcedure = "DS_Temp_Rpt_QuanliyingSummary"
            sReportName = "COA" 'Output excel file name
            Dim sCompany As String = gCompanyName
            Dim sProfileID As String = ""
            Dim xlApp As New Microsoft.Office.Interop.Excel.Application
            Dim xlApp2 As New Microsoft.Office.Interop.Excel.Application

            ' Opening the workbook for read/write fails while another process holds it open. In
            ' that case the user is told, both Excel instances are ended and False is returned.
            Try
                'Check if file in use..
                Dim fs As IO.FileStream = New IO.FileStream(strExcelFile, IO.FileMode.Open)
                fs.Close()
            Catch ex As Exception
                gclsError.gf_ErrorHandler("File is opened. Please close it.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                gf_KillExcelProcess(xlApp, Nothing)
                gf_KillExcelProcess(xlApp2, Nothing)
                Return False
            End Try


            'Check Excel file format.'
            Dim strWSRecord_Location As String = strExcelFile
            Dim sExcelTempName As String = "bjFgIbNcMdEvRbGkEjbbdbkbkb1" 'Temporary report file name
            ' Splits on both kinds of slash and rebuilds the folder with backslashes. Example:
            ' "C:\Data\TB.xlsx" gives the folder "C:\Data\" and the file name "TB.xlsx".
            Dim sSplitFilePath As String() = strWSRecord_Location.Split("\"c, "/"c)
            Dim sExcelRecordFileName As String = sSplitFilePath(sSplitFilePath.Length - 1)

            strWSRecord_Location = "" 'Reset
            strWSRecord_Location = sSplitFilePath(0) + "\"

            For i As Integer = 1 To sSplitFilePath.Length - 2
                strWSRecord_Location = strWSRecord_Location & sSplitFilePath(i) & "\"
            Next

            ' Writes the report for the missing-code table into the workbook's folder under the
            ' temporary name, which the code below opens with an ".xls" suffix.
            Call gclsReport.gf_ExecuteExcel(True, objReportView, dsMissingCOA, sReportName, sStoredProcedure, sDesign, sExcelTempName, sCompany, sProfileID, strWSRecord_Location, "")

            Dim xlWB, xlWB2 As Microsoft.Office.Interop.Excel.Workbook

            Try
                'Merge Excel file.
                Dim xlSheet As Microsoft.Office.Interop.Excel.Worksheet
                Dim xlSheet2 As Microsoft.Office.Interop.Excel.Worksheet

                xlWB = xlApp.Workbooks.Open(strWSRecord_Location & sExcelTempName & ".xls")
                xlWB2 = xlApp2.Workbooks.Open(strWSRecord_Location & sExcelRecordFileName)

                Try
                    ' Deletes a Missing_COA sheet left by an earlier run. When none exists the
                    ' lookup throws, and that error is ignored.
                    xlSheet = xlWB2.Sheets("Missing_COA")
                    xlApp2.DisplayAlerts = False
                    xlSheet.Delete()
                    xlApp2.DisplayAlerts = True

                Catch ex As Exception
                    'Do nothing as 'Missing_COA' worksheet will be created in next few lines.
                End Try


                'select the worksheet from generating report (it should only have one worksheet)
                xlSheet2 = xlWB.Sheets("COAMissingList")
                ' Copies only the report's first two columns to the clipboard; the Paste below
                ' places them into the new sheet.
                xlSheet2.Columns("A:B").Copy()

                'create a blank worksheet
                xlWB2.Sheets.Add.name = "Missing_COA"
                ' The new sheet is fetched by name because Sheets.Add is only used here to set the
                ' name.
                xlSheet = xlWB2.Sheets("Missing_COA")
                xlSheet.Tab.ColorIndex = CType(3, Excel.XlColorIndex)
                xlSheet.Paste()


                xlSheet.Columns("A").ColumnWidth = 30
                xlSheet.Columns("A").WrapText = True
                xlSheet.Columns("B").ColumnWidth = 70
                xlSheet.Columns("B").WrapText = True

                'Reposition the 'Missing_COA' worksheet to be inserted into the user template.
                xlSheet.Move(After:=xlWB2.Worksheets(xlWB2.Worksheets.Count))

                xlApp2.DisplayAlerts = False
                xlApp.DisplayAlerts = False

                ' Saves the user's workbook with the new sheet; alerts are off so the save does
                ' not prompt.
                xlWB2.Save()

                ' The temporary workbook must be closed before its file can be deleted.
                gf_KillExcelProcess(xlApp, xlWB)

                'Remove the temporary report file.

                If System.IO.File.Exists(strWSRecord_Location & sExcelTempName & ".xls") = True Then
                    System.IO.File.Delete(strWSRecord_Location & sExcelTempName & ".xls")
                End If

                gf_KillExcelProcess(xlApp2, xlWB2)


            Catch ex As Exception
                ' On any merge error the user is warned, both instances are closed with alerts
                ' off, and False is returned.
                gclsError.gf_ErrorHandler(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning, False)
                xlApp2.DisplayAlerts = False
                xlApp.DisplayAlerts = False
                gf_KillExcelProcess(xlApp, xlWB)
                gf_KillExcelProcess(xlApp2, xlWB2)

                xlApp2.DisplayAlerts = True
                xlApp.DisplayAlerts = True
                Return False
            End Try

            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning, False)
            Return False


        End Try
    End Function

    ''' <summary>
    ''' First deletes any stored rows for the company, year and month, then inserts each aggregated
    ''' row through Finproc_Trx_AR_TBImportInsert, reusing the same parameter objects. A zero return
    ''' from an insert stops the loop and gives False, and gf_ImportTB then rolls back. Because of
    ''' the delete, a reimport replaces the earlier data instead of adding to it.
    ''' </summary>
    Private Function gf_SaveTBImport(ByRef dtblTB As DataTable, ByRef sFiscalPeriod As String) As Boolean
        Try
            gf_SaveTBImport = True

            Dim sparCompanyID As New SqlParameter("@CompanyID", SqlDbType.Int)
            Dim sparTBCode As New SqlParameter("@TBCode", SqlDbType.NVarChar, 20)
            Dim sparTBDescription As New SqlParameter("@TBDescription", SqlDbType.NVarChar, 100)
            Dim sparFiscalYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            Dim sparFiscalPeriod As New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            Dim sparDebit As New SqlParameter("@Debit", SqlDbType.Decimal)
            Dim sparCredit As New SqlParameter("@Credit", SqlDbType.Decimal)

            Dim sCommand As String
            Dim i As Integer

            sCommand = "Finproc_Trx_AR_TBImportDelete"
            sparCompanyID.Value = gCompanyID
            sparFiscalYear.Value = gCurrentYear
            sparFiscalPeriod.Value = sFiscalPeriod

            ' The delete's return value is not checked; only an exception from it leads to False.
            gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sCommand, sparCompanyID, sparFiscalYear, sparFiscalPeriod)

            sCommand = "Finproc_Trx_AR_TBImportInsert"

            With dtblTB
                If .Rows.Count > 0 Then
                    For i = 0 To .Rows.Count - 1

                        ' Only the per-row parameters change on each pass; company, year and month
                        ' keep the values set before the delete.
                        sparTBCode.Value = IsDBStrNull(.Rows(i).Item("TBCode"))
                        sparTBDescription.Value = IsDBStrNull(.Rows(i).Item("TBDescription"))
                        sparDebit.Value = IsDBNumberNull(.Rows(i).Item("Debit"))
                        sparCredit.Value = IsDBNumberNull(.Rows(i).Item("Credit"))


                        If gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sCommand, sparCompanyID, sparFiscalYear, sparFiscalPeriod, sparTBCode, sparTBDescription, sparDebit, sparCredit) = 0 Then
                            gf_SaveTBImport = False
                            Exit Function
                        End If
                    Next

                End If
            End With

        Catch ex As Exception
            ' Exceptions are reported and give False, which makes the caller roll back the
            ' transaction.
            gclsError.gf_ErrorHandler(ex, False)
            gf_SaveTBImport = False

        End Try
    End Function

    ''' <summary>
    ''' Runs Movement_AR_TBImport for the company, year, period and logged-in user after the rows
    ''' are saved. Its return value is not checked, so only an exception gives False, which makes
    ''' the caller roll back.
    ''' </summary>
    Private Function gf_InsertTrialBalance(ByRef sFiscalPeriod As String) As Boolean

        Try
            gf_InsertTrialBalance = True
            Dim sCommand As String
            sCommand = "Movement_AR_TBImport"
            Dim sparCompanyID As New SqlParameter("@CompanyID", SqlDbType.Int)
            Dim sparFiscalYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            Dim sparFiscalMonth As New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            Dim sparUserName As New SqlParameter("@UserName", SqlDbType.NVarChar, 255)

            sparCompanyID.Value = gCompanyID
            sparFiscalYear.Value = gCurrentYear
            sparFiscalMonth.Value = sFiscalPeriod
            sparUserName.Value = gLoginName

            gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sCommand, sparCompanyID, sparFiscalYear, sparFiscalMonth, sparUserName)

        Catch ex As Exception
            gf_InsertTrialBalance = False
            gclsError.gf_ErrorHandler(ex, True)

        End Try
    End Function

    ''' <summary>
    ''' Copies the bundled "Trial balance.xlsx" template into the chosen folder. A blank file name
    ''' gives "FinDeferTax - Trial balance_&lt;year&gt;_&lt;MM&gt;", with a one-digit period padded,
    ''' so period "3" becomes "03". A typed name has any .xlsx or .xls suffix removed and disallowed
    ''' characters replaced, and ".xlsx" is always appended. An existing file is overwritten only
    ''' after the user confirms. The export is then written to the audit trail, and errors are shown
    ''' in a message box.
    ''' </summary>
    Public Function gf_ExportTemplate(ByRef txtDefaultLoc As DrateTix.FMerge_TextBox, ByRef txtFileName As DrateTix.FMerge_TextBox, ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef chkDefaultName As CheckBox, ByRef sFormName As String) As Boolean

        Try
            gf_ExportTemplate = True

            Dim sLocation As String
            Dim sFileName As String
            Dim dResult As DialogResult
            Dim sMonth As String
            Dim sTempFileName As String

            sLocation = txtDefaultLoc.Text.Trim
            sTempFileName = txtFileName.Text.Trim

            If sTempFileName = "" Then
                sMonth = cboPeriod.Text
                If sMonth.Length = 1 Then
                    sMonth = "0" + sMonth
                End If
                sFileName = "FinDeferTax - Trial balance_" & gCurrentYear & "_" & sMonth
            Else
                'Replace ".xlsx" string if user key in. For checking purposes. We will add the file extension when creating files.
                Dim sTemp As String = sTempFileName
                ' The .xlsx suffix is removed before the .xls suffix, so "a.xls.xlsx" becomes
                ' "a.xls" and then "a".
                sTemp = Regex.Replace(sTemp, "\.xlsx$", "", RegexOptions.IgnoreCase)
                sTemp = Regex.Replace(sTemp, "\.xls$", "", RegexOptions.IgnoreCase)
                sFileName = sTemp
            End If

            'Replace not allowed character when create filename.
            gs_ReplaceFileNameNotAllowSpecialChar(sFileName)

            If System.IO.File.Exists(sLocation & "\" & sFileName & ".xlsx") Then

                dResult = gclsError.gf_DialogResult("OverWriteExcel")
                If dResult <> System.Windows.Forms.DialogResult.Yes Then
                    gclsError.gf_ErrorHandler("NoOverWriteExcel", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                    gf_ExportTemplate = False
                    Exit Function
                End If

            End If

            ' The copy overwrites an existing file because the user has already agreed to that
            ' above.
            System.IO.File.Copy(Application.StartupPath + "\Template\Trial balance.xlsx", sLocation & "\" & sFileName & ".xlsx", True)

            ' The export is recorded in the audit trail with the final file name, and a failure
            ' there makes the export return False even though the file was already copied.
            If gf_AuditTrialInsert(sFormName, sLocation, sFileName & ".xlsx", "", "", "", "", "", "", "", gCurrentYear, cboPeriod.Text, "", "Export", False) = False Then
                gf_ExportTemplate = False
                Exit Function
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
            gf_ExportTemplate = False
        End Try

    End Function


End Class
