' Imports AR and capital-allowance item setup rows from an Excel workbook into the database.
' gf_Validate checks the form inputs first. gf_ImportARCAItem then uses Excel interop to confirm
' the setup sheet exists, find its last used row and delete any old error sheet, and closes Excel.
' It then reads the sheet through OLE DB, runs two validation passes that fill an error table, and
' writes that table back as an error worksheet if a pass fails. Finally it saves five staging
' tables inside one transaction, in parent-to-child order.
Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Imports System.Data.OleDb
Partial Public Class clsTARAutomationARItem : Inherits clsData

#Region "Variable"
    ''' <summary>
    ''' Selector passed to gf_BuildDatatable; only this value makes it add the error-table columns.
    ''' </summary>
    Private strDataTableTypeError As String = "Error"
    ''' <summary>
    ''' Name of the worksheet that lists cell errors; any sheet with this exact name is deleted
    ''' before each import.
    ''' </summary>
    Private strErrorWsNme As String = "ErrorList"
    ''' <summary>
    ''' Matched case-insensitively when searching the workbook, but used as given in the OLE DB
    ''' query with "$" appended.
    ''' </summary>
    Private strARItemWsName As String = "AR_Item_Setup"
    Private lDSExport As New DataSet("DsExport")
    Private dtExportMain As DataTable = lDSExport.Tables.Add("dtExportMain")
    ''' <summary>
    ''' Shared handler used for every message box and exception report in this class.
    ''' </summary>
    Dim gclsError As New clsError
#End Region

    Public Overrides Function gf_DeleteRecord() As Boolean
    End Function

    Public Overrides Function gf_IntializeForm() As Boolean
    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet
        Return Nothing
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
    End Function

    Public Overrides Function gf_Validate() As Boolean
    End Function

    ''' <summary>
    ''' Clears old errors, then checks rules in order and stops at the first failure, so at most one
    ''' field shows an error. The location must be non-blank. In export mode (blnImport False) a
    ''' file name is required unless the default-name box is ticked. In import mode an AR profile
    ''' must exist. Any exception also returns False.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, ByRef txtDefaultLoc As DrateTix.FMerge_TextBox, ByRef blnImport As Boolean, ByRef chkDefaultName As System.Windows.Forms.CheckBox, ByRef txtFileName As DrateTix.FMerge_TextBox) As Boolean
        Dim blnErrorChk As Boolean
        Try
            blnErrorChk = True
            ' Clearing first stops an error icon from a previous attempt staying on a field that
            ' is now valid.
            ErrorProvider.Clear()

            If txtDefaultLoc.Text.Trim = "" Then
                ErrorProvider.SetError(txtDefaultLoc, clsError.resourcesError.GetString("LocationBlank"))
                blnErrorChk = False
                GoTo EndProcedure
            End If

            If blnImport = False Then
                If chkDefaultName.Checked = False And txtFileName.Text.Trim = "" Then
                    ErrorProvider.SetError(txtFileName, clsError.resourcesError.GetString("ErrFileName"))
                    blnErrorChk = False
                    GoTo EndProcedure
                End If
            End If

            If blnImport = True Then
                If Not clsExtended.gf_DetermineIsARProfileExists() Then
                    ' The missing-profile error is shown on the file-name box, not on the location
                    ' box.
                    ErrorProvider.SetError(txtFileName, clsError.resourcesError.GetString("NoARProfile"))
                    blnErrorChk = False
                    GoTo EndProcedure
                End If
            End If

' The label sits inside the Try, so each GoTo skips the remaining checks without leaving the
' exception handler.
EndProcedure:
        Catch ex As Exception
            blnErrorChk = False
            gclsError.gf_ErrorHandler(ex, False)
        End Try
        Return blnErrorChk
    End Function

    ''' <summary>
    ''' Returns True only when every row is committed. Progress steps are 10, 5, 30, 35, then 2 for
    ''' each of five stages (90 in total), and the bar is set to 100 on commit. Every failure path
    ''' resets the bar to 0 and returns False.
    ''' </summary>
    Public Function gf_ImportARCAItem(ByRef txtDefaultLoc As DrateTix.FMerge_TextBox, ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, ByRef ProgressBar As System.Windows.Forms.ProgressBar, ByRef sFormName As String) As Boolean
        Dim blnErrorChk As Boolean
        Dim blnValidate As Boolean = True
        Dim lExcelDataset As New DataSet
        Dim iLastRow As Integer
        Dim blnARItemExistInExcel As Boolean
        Dim dtbCellErrorValues As New DataTable
        Dim dtARItem As New DataTable
        Dim dtblCAItem As New DataTable
        Dim dtARSubCat As New DataTable
        Dim dtARMainCat As New DataTable
        Dim dtblARType As New DataTable
        Dim strLocation As Object
        Dim xlSheet As Excel.Worksheet
        Dim xlApp As Excel.Application = Nothing
        Dim xlBook As Excel.Workbook = Nothing
        Try
            blnErrorChk = True
            strLocation = txtDefaultLoc.Text.Trim
            ProgressBar.Maximum = 100
            ProgressBar.Value = 0
            dtbCellErrorValues.Rows.Clear()
            dtbCellErrorValues.Columns.Clear()
            ' dtbCellErrorValues is newly created, so the clears above change nothing; this call
            ' gives it the ColumnIndex, RowCode and ErrorMsg columns.
            gf_BuildDatatable(dtbCellErrorValues, strDataTableTypeError)
            gf_BuildImportDataTable(dtARItem, dtblCAItem, dtARSubCat, dtARMainCat, dtblARType)
            xlApp = New Excel.Application
            ' No Excel prompts are shown, and this instance ignores requests from other programs
            ' while the import runs.
            xlApp.DisplayAlerts = False
            xlApp.IgnoreRemoteRequests = True
            xlBook = xlApp.Workbooks.Open(strLocation)
            ' Case-insensitive search for the setup sheet; the loop only sets a flag.
            For Each xlSheet In xlBook.Worksheets
                If xlSheet.Name.ToLower = strARItemWsName.ToLower Then
                    blnARItemExistInExcel = True
                    Exit For
                End If
            Next
            If Not blnARItemExistInExcel Then
                gclsError.gf_ErrorHandler("InvalidIncorrectFile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                clsExtended.gf_KillExcelProcess(xlApp, xlBook)
                blnErrorChk = False
                GoTo EndofProcedure
            End If

            ' Returns 0 when the sheet is blank or the lookup throws, and both cases are reported
            ' as no data.
            iLastRow = gf_FindLastRow(xlApp, xlBook, xlSheet, strARItemWsName)
            If iLastRow = 0 Then
                gclsError.gf_ErrorHandler("NoData", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                blnErrorChk = False
                clsExtended.gf_KillExcelProcess(xlApp, xlBook)
                GoTo EndofProcedure
            End If

            ' Removes any error sheet left by a previous run and saves the file, so the read below
            ' sees the workbook without it.
            gf_DeleteErrorWs(xlApp, xlBook, xlSheet, strLocation, strErrorWsNme)
            ' Excel is closed before the OLE DB read. The references are cleared so the Catch
            ' block's IsNot Nothing test does not try to close it again.
            clsExtended.gf_KillExcelProcess(xlApp, xlBook)
            xlBook = Nothing
            xlApp = Nothing
            ProgressBar.Increment(10)
            Application.DoEvents()

            ' With iLastRow = 250 the query reads [AR_Item_Setup$A1:AB250]; row 1 supplies column
            ' names, leaving 249 data rows. When this returns False, gf_ExcelConnection has
            ' already shown its message.
            If gf_ExcelConnection(strLocation, strARItemWsName & "$", lExcelDataset, iLastRow, "AB") Then
                If Not gf_ValidateExcelColumnName(lExcelDataset) Then
                    gclsError.gf_ErrorHandler("InvalidIncorrectFile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                    ProgressBar.Value = 0
                    blnErrorChk = False
                    GoTo EndofProcedure
                End If
                ProgressBar.Increment(5)
                Application.DoEvents()

                ' The first pass only records bad cells in dtbCellErrorValues. On failure those
                ' rows are written into the workbook as the error worksheet.
                If pf_ImportARCAItemExcelValidation(lExcelDataset, dtbCellErrorValues) = False Then
                    gf_ExportErrorWorkSheet(strLocation, dtbCellErrorValues, strARItemWsName, strErrorWsNme, False)
                    gclsError.gf_ErrorHandler("Import failed. One or more cells contain error." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "(Note: Please refer to " & Chr(34) & strErrorWsNme & Chr(34) & " worksheet for list of cells with errors.)", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                    ProgressBar.Value = 0
                    blnErrorChk = False
                    GoTo EndofProcedure
                Else
                    ProgressBar.Increment(30)
                    Application.DoEvents()
                    ' Emptied so the error sheet from the second pass lists only that pass's
                    ' findings.
                    dtbCellErrorValues.Rows.Clear()
                    ' The second pass also fills the five staging tables with the rows to insert.
                    If Not gf_ValidatedImportARCAExcel(lExcelDataset, dtbCellErrorValues, dtARItem, dtblCAItem, dtARSubCat, dtARMainCat, dtblARType, strARItemWsName) Then
                        gf_ExportErrorWorkSheet(strLocation, dtbCellErrorValues, strARItemWsName, strErrorWsNme, False)
                        gclsError.gf_ErrorHandler("Import failed. One or more cells contain error." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "(Note: Please refer to " & Chr(34) & strErrorWsNme & Chr(34) & " worksheet for list of cells with errors.)", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                        ProgressBar.Value = 0
                        blnErrorChk = False
                        GoTo EndofProcedure
                    Else
                        ProgressBar.Increment(35)
                        Application.DoEvents()
                        ' If nothing new remains after validation, no transaction is opened.
                        If dtARItem.Rows.Count = 0 And dtblCAItem.Rows.Count = 0 And dtARSubCat.Rows.Count = 0 And dtARMainCat.Rows.Count = 0 And dtblARType.Rows.Count = 0 Then
                            ProgressBar.Value = 0
                            gclsError.gf_ErrorHandler("NoNewRecordImport", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                            blnErrorChk = False
                            GoTo EndofProcedure
                        End If
                        ProgressBar.Increment(2)
                        Application.DoEvents()

                        ' Everything from here to the commit is one unit; every failing step rolls
                        ' back, so a partial import is never kept.
                        clsConnection.gf_BeginTrans()
                        ' Writes the audit entry, holding the file path and the action "Import",
                        ' inside the same transaction.
                        If Not clsExtended.gf_AuditTrialInsert(sFormName, strLocation, "", "", "", "", "", "", "", "", "", "", "", "Import", True) Then
                            gclsError.gf_ErrorHandler("Import failed.", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                            ProgressBar.Value = 0
                            clsConnection.gf_RollbackTrans()
                            blnErrorChk = False
                            GoTo EndofProcedure
                        End If

                        ' Saves run parent first: type, main category, sub category, AR item, CA
                        ' item. Each save also receives the next table down, whose rows carry code
                        ' columns that refer to it.
                        If Not gf_SaveARType(dtblARType, dtARMainCat) Then
                            ProgressBar.Value = 0
                            clsConnection.gf_RollbackTrans()
                            blnErrorChk = False
                            GoTo EndofProcedure
                        End If
                        ProgressBar.Increment(2)
                        Application.DoEvents()

                        If Not gf_SaveNTFSMainCat(dtARMainCat, dtARSubCat) Then
                            ProgressBar.Value = 0
                            clsConnection.gf_RollbackTrans()
                            blnErrorChk = False
                            GoTo EndofProcedure
                        End If
                        ProgressBar.Increment(2)
                        Application.DoEvents()

                        If Not gf_SaveARSubCat(dtARSubCat, dtARItem) Then
                            ProgressBar.Value = 0
                            clsConnection.gf_RollbackTrans()
                            blnErrorChk = False
                            GoTo EndofProcedure
                        End If
                        ProgressBar.Increment(2)
                        Application.DoEvents()

                        If Not gf_SaveAssetItem(dtARItem, dtblCAItem) Then
                            ProgressBar.Value = 0
                            clsConnection.gf_RollbackTrans()
                            blnErrorChk = False
                            GoTo EndofProcedure
                        End If
                        ProgressBar.Increment(2)
                        Application.DoEvents()

                        If Not gf_SaveCAItem(dtblCAItem) Then
                            ProgressBar.Value = 0
                            clsConnection.gf_RollbackTrans()
                            blnErrorChk = False
                            GoTo EndofProcedure
                        End If
                        ' Committed only after all five saves succeed.
                        clsConnection.gf_CommitTrans()
                        ProgressBar.Value = 100
                        Application.DoEvents()
                    End If
                End If
            Else
                blnErrorChk = False
            End If
EndofProcedure:
        Catch ex As Exception
            ' Excel is closed here only if the exception came before the references were cleared.
            If xlApp IsNot Nothing Then clsExtended.gf_KillExcelProcess(xlApp, xlBook)
            gclsError.gf_ErrorHandler(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, True)
            blnErrorChk = False
        End Try
        Return blnErrorChk
    End Function

    ''' <summary>
    ''' Adds three string columns only when sType equals strDataTableTypeError; any other type
    ''' leaves the table unchanged. Exceptions are swallowed, so a second call on the same table
    ''' (duplicate column names) silently does nothing.
    ''' </summary>
    Public Sub gf_BuildDatatable(ByRef tblObj As DataTable, ByRef sType As String)
        Try
            With tblObj.Columns
                If sType = strDataTableTypeError Then
                    .Add("ColumnIndex", System.Type.GetType("System.String"))
                    .Add("RowCode", System.Type.GetType("System.String"))
                    .Add("ErrorMsg", System.Type.GetType("System.String"))
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Defines the staging schemas. Each child table keeps two code columns naming its parent
    ''' level: main category to asset type, sub category to main category, AR item to sub category,
    ''' CA item to AR item. dtblCAItem is passed ByVal, but DataTable is a reference type, so the
    ''' caller's table still gets the columns.
    ''' </summary>
    Private Sub gf_BuildImportDataTable(ByRef dtblARItem As DataTable, ByVal dtblCAItem As DataTable, ByRef dtblARSubCat As DataTable, ByRef dtblARMainCat As DataTable, ByRef dtblARType As DataTable)
        With dtblCAItem
            .Columns.Add("Code", GetType(String))
            .Columns.Add("Description", GetType(String))
            .Columns.Add("Fin_AR_Item_Code", GetType(String))
            .Columns.Add("AssetItemCode", GetType(String))
            .Columns.Add("DateOfPurchase", GetType(String))
            .Columns.Add("Fin_Class_Code", GetType(String))
        End With

        With dtblARItem
            .Columns.Add("Fin_AR_SubCategory_Code", GetType(String))
            .Columns.Add("SubCategoryCode", GetType(String))
            .Columns.Add("Code", GetType(String))
            .Columns.Add("Description", GetType(String))
            .Columns.Add("Fin_AR_BizSource_Code", GetType(String))
            .Columns.Add("Fin_AR_Location_Code", GetType(String))
            .Columns.Add("Fin_AR_Department_Code", GetType(String))
            ' Rate, threshold and restriction amounts are typed Decimal, so assigning a value that
            ' cannot convert to a number raises an error when the row is filled.
            .Columns.Add("DepreciationRatePercentage", GetType(Decimal))
            .Columns.Add("DepreciationRateDenominator", GetType(Decimal))
            .Columns.Add("DepreciationRateNumerator", GetType(Decimal))
            .Columns.Add("TypeOfFinancingCode", GetType(String))
            .Columns.Add("ThresholdAmount", GetType(Decimal))
            .Columns.Add("UseThreshold", GetType(String))
            .Columns.Add("RestrictCarryForward", GetType(String))
            .Columns.Add("NetBookValueRestrictionType", GetType(String))
            .Columns.Add("NetBookValueRestrictionAmt", GetType(Decimal))
        End With

        With dtblARSubCat
            .Columns.Add("Code", GetType(String))
            .Columns.Add("Description", GetType(String))
            .Columns.Add("Fin_AR_MainCategory_Code", GetType(String))
            .Columns.Add("MainCategoryCode", GetType(String))
        End With

        With dtblARMainCat
            .Columns.Add("Code", GetType(String))
            .Columns.Add("Description", GetType(String))
            .Columns.Add("Fin_AR_AssetType_Code", GetType(String))
            .Columns.Add("AssetTypeCode", GetType(String))
        End With

        With dtblARType
            .Columns.Add("Code", System.Type.GetType("System.String"))
            .Columns.Add("Description", System.Type.GetType("System.String"))
        End With
    End Sub

    ''' <summary>
    ''' Also points the caller's xlWorkSheet at the named sheet. If CountA finds no non-empty cell,
    ''' the result is 0. Otherwise Find("*") searches by rows backwards from A1, wraps to the end
    ''' and returns the bottom-most used row. For example, data in A1:F40 plus a stray value in Z55
    ''' gives 55. A missing sheet name throws and also gives 0.
    ''' </summary>
    Public Function gf_FindLastRow(ByRef xlApp As Excel.Application, ByRef xlWorkBook As Excel.Workbook, ByRef xlWorkSheet As Excel.Worksheet, ByRef strWorksheetName As String) As Integer
        Dim iLastRow As Integer
        Try
            xlWorkSheet = CType(xlWorkBook.Sheets(strWorksheetName), Excel.Worksheet)
            With xlWorkSheet
                If xlApp.WorksheetFunction.CountA(.Cells) <> 0 Then
                    ' xlFormulas looks at cell contents, so a formula that displays an empty
                    ' string still counts as used.
                    iLastRow = .Cells.Find("*", .Range("A1"), Excel.XlFindLookIn.xlFormulas, Excel.XlLookAt.xlPart, Excel.XlSearchOrder.xlByRows, Excel.XlSearchDirection.xlPrevious, False).Row
                Else
                    iLastRow = 0
                End If
            End With
        Catch ex As Exception
            iLastRow = 0
        End Try
        Return iLastRow
    End Function

    ''' <summary>
    ''' Unlike the setup-sheet search, this name match is case-sensitive. Alerts are turned off so
    ''' Delete does not ask for confirmation. The ByRef xlWorkSheet is left pointing at whatever
    ''' sheet the loop reached last.
    ''' </summary>
    Public Sub gf_DeleteErrorWs(ByRef xlApp As Excel.Application, ByRef xlWorkBook As Excel.Workbook, ByRef xlWorkSheet As Excel.Worksheet, ByRef strLocation As String, ByRef strErrorWsNme As String)
        Try
            For Each xlWorkSheet In xlWorkBook.Worksheets
                If xlWorkSheet.Name = strErrorWsNme Then
                    xlWorkSheet = CType(xlWorkBook.Sheets(strErrorWsNme), Excel.Worksheet)
                    xlApp.DisplayAlerts = False
                    xlWorkSheet.Delete()
                    Try
                        ' Saves over the same path so the deletion is on disk before OLE DB opens
                        ' the file; a failed save is ignored.
                        xlWorkBook.SaveAs(strLocation, , , , , , Excel.XlSaveAsAccessMode.xlNoChange)
                    Catch ex As Exception
                    End Try
                End If
            Next
        Catch ex As Exception
            xlApp.DisplayAlerts = False
        End Try
    End Sub

    ''' <summary>
    ''' Reads a cell range into the table "ImportTable" of the dataset passed in. On any failure it
    ''' shows InvalidIncorrectFile and returns False. The Finally block disposes the command and
    ''' closes the connection on both paths.
    ''' </summary>
    Public Function gf_ExcelConnection(ByRef strLocation As String, ByRef sWorksheetName As String, ByRef lExcelDataset As DataSet, ByRef iLastRow As Integer, ByRef sColumn As String) As Boolean
        Dim cmdExcel As OleDbCommand
        Dim connExcel As OleDbConnection
        Dim daExcel As OleDbDataAdapter
        Dim blnResult As Boolean
        Dim csbExcel As New OleDbConnectionStringBuilder
        csbExcel.Provider = "Microsoft.ACE.OLEDB.12.0"
        ' A Nothing path becomes an empty data source, so the failure happens at Open and is
        ' caught below.
        csbExcel.DataSource = If(strLocation, "")
        ' "Excel 12.0 Xml" reads .xlsx files, HDR=YES takes row 1 as column names, and IMEX=1
        ' reads mixed-type columns as text.
        csbExcel("Extended Properties") = "Excel 12.0 Xml;HDR=YES;IMEX=1;"
        Dim strConnection As String = csbExcel.ConnectionString
        connExcel = New OleDbConnection(strConnection)
        cmdExcel = New OleDbCommand
        daExcel = New OleDbDataAdapter
        Try
            blnResult = True
            With cmdExcel
                ' sWorksheetName already ends in "$", so the result reads like [Sheet$A1:AB250].
                .CommandText = "SELECT * FROM [" & sWorksheetName & "A1:" & sColumn & iLastRow & "] "
            End With
            daExcel.SelectCommand = cmdExcel
            daExcel.SelectCommand.Connection = connExcel
            connExcel.Open()
            ' Fill adds rows to any existing "ImportTable" in the dataset, so reusing one dataset
            ' across calls would accumulate rows.
            daExcel.Fill(lExcelDataset, "ImportTable")
            connExcel.Close()
        Catch ex As Exception
            blnResult = False
            gclsError.gf_ErrorHandler("InvalidIncorrectFile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
        Finally
            cmdExcel.Dispose()
            connExcel.Close()
        End Try
        Return blnResult
    End Function
End Class
