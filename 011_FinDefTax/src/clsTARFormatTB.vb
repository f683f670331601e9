' Sets up and runs a batch import of trial balance data from Excel workbooks, built on the shared
' clsData base. Batch settings are validated, kept in a batch table through stored procedures
' inside one transaction, and loaded back into the form's batch lookup. For each workbook, the
' chosen sheet may first be copied into a temporary workbook through Excel automation. It is then
' read through the ACE OLE DB provider into a dataset with the four columns COA, Level4, Debit and
' Credit. The rows are validated, stripped of spaces and rounded, rendered to Excel through the
' embedded TB report, and reformatted. Any failure is written into the Status cell of that file's
' grid row.
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Data.OleDb
Imports DrateTix
Imports System.ComponentModel
Imports System.Windows
Imports System.Text
Imports System.Data.SqlClient
Imports Microsoft.Reporting.WinForms
Public Class clsTARFormatTB
    Inherits clsData
    Public Overrides Function gf_DeleteRecord() As Boolean
    End Function
    Public Overrides Function gf_IntializeForm() As Boolean
    End Function
    Public Overrides Function gf_RetrieveRecord() As DataSet
    End Function
    Public Overrides Function gf_SaveRecord() As Boolean
    End Function
    Public Overrides Function gf_Validate() As Boolean
    End Function
    ''' <summary>
    ''' Builds the two grids and binds the batch lookup, and returns nothing explicitly. Both grids
    ''' are cleared of rows and columns first, so calling this again rebuilds them instead of
    ''' appending columns. Column widths come from header length times a factor. For example, "File
    ''' Name" is 9 characters × 30 = 270 pixels, and the checkbox column's initial width of 5 is
    ''' replaced by Len("Select") × 16 = 96.
    ''' </summary>
    Public Function gf_IntializeFromatExcelForm(ByRef dgExcel As FMerge_DataGridViewEntry, ByRef dgResult As FMerge_DataGridViewEntry, ByRef cboBatch As FMerge_LookUp) As Boolean
        Try
            ' This checkbox column is added last, so it lands at index 4 and the user can tick
            ' files in it.
            Dim CheckColumn As New DataGridViewCheckBoxColumn
            With CheckColumn
                .HeaderText = "Select"
                .Name = "Select"
                .ThreeState = False
                .ReadOnly = False
                .Width = 5
            End With

            With dgExcel   ' MERGE GRID
                .Rows.Clear()
                .Columns.Clear()

                'File Name
                .Columns.Insert(0, New FMerge_DataGridViewEntry.FMerge_TextBox)
                .Columns(0).HeaderText = "File Name"
                ' Tag marks this column with a field name, but the column itself gets no Name.
                .Columns(0).Tag = "FileFullName"
                .Columns(0).Width = Len(.Columns(0).HeaderText) * 30

                'Export Location
                .Columns.Insert(1, New FMerge_DataGridViewEntry.FMerge_TextBox)
                .Columns(1).HeaderText = "Export Location"
                .Columns(1).Name = "ExportLocation"
                .Columns(1).Width = Len(.Columns(1).HeaderText) * 28
                .Columns(1).Visible = False

                '  Progress
                .Columns.Insert(2, New FMerge_DataGridViewEntry.ProgressColumn)
                .Columns(2).HeaderText = "Progress"
                .Columns(2).Name = "Progress"
                .Columns(2).Width = Len(.Columns(2).HeaderText) * 20
                .Columns(2).ReadOnly = True

                '  Status
                .Columns.Insert(3, New FMerge_DataGridViewEntry.FMerge_TextBox)
                .Columns(3).HeaderText = "Status"
                .Columns(3).Name = "Status"
                .Columns(3).Width = Len(.Columns(3).HeaderText) * 36
                .Columns(3).ReadOnly = True

                .Columns.Add(CheckColumn)
                .Columns(4).Width = Len(.Columns(4).HeaderText) * 16

            End With

            ' The grid as a whole is made editable so the Select checkbox can be ticked. File,
            ' progress and status are then locked again one by one.
            With dgExcel
                .ReadOnly = False
                .Columns(0).ReadOnly = True
                .Columns(2).ReadOnly = True
                .Columns(3).ReadOnly = True
            End With

            ' The result grid gets four text columns in the order code, description, debit,
            ' credit. For example, "Account Code" is 12 × 25 = 300 pixels wide.
            With dgResult
                .Rows.Clear()
                .Columns.Clear()

                .Columns.Insert(0, New FMerge_DataGridViewEntry.FMerge_TextBox)
                .Columns(0).HeaderText = "Account Code"
                .Columns(0).Tag = ""
                .Columns(0).Width = Len(.Columns(0).HeaderText) * 25

                .Columns.Insert(1, New FMerge_DataGridViewEntry.FMerge_TextBox)
                .Columns(1).HeaderText = "Description"
                .Columns(1).Tag = ""
                .Columns(1).Width = Len(.Columns(1).HeaderText) * 25

                .Columns.Insert(2, New FMerge_DataGridViewEntry.FMerge_TextBox)
                .Columns(2).HeaderText = "Debit"
                .Columns(2).Tag = ""
                .Columns(2).Width = Len(.Columns(2).HeaderText) * 25

                .Columns.Insert(3, New FMerge_DataGridViewEntry.FMerge_TextBox)
                .Columns(3).HeaderText = "Credit"
                .Columns(3).Tag = ""
                ' This width is based on the "Debit" header, so it comes out as 5 × 25 = 125, the
                ' same as the debit column.
                .Columns(3).Width = Len(.Columns(2).HeaderText) * 25

            End With

            ' The lookup lists batch names for the current company only, sorted by name. Choosing
            ' an entry returns the BatchName value, which the save, delete and retrieve methods
            ' read from the lookup's Text.
            With cboBatch
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT CompanyID, BatchName FROM Trx_AR_FormatExcel_Batch WITH (NOLOCK)"
                .WhereClause = "WHERE CompanyID='" & gCompanyID & "' "
                .OrderBy = "ORDER BY BatchName"
                .ReturnValue = "BatchName"
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef txtImportLocation As FMerge_TextBox, ByRef cboBatch As FMerge_LookUp, ByRef txtExportLocation As FMerge_TextBox, ByRef txtAccCode As FMerge_TextBox, ByRef txtDesc As FMerge_TextBox, ByRef txtDr As FMerge_TextBox, ByRef txtCr As FMerge_TextBox, ByRef txtPrefix As FMerge_TextBox, ByRef sType As String) As Boolean
        Try
            gf_Validate = True
            ' Clearing first removes marks left from an earlier run, so only the current failure
            ' is shown.
            ErrorProvider.Clear()

            If sType = "Save" Then
                If cboBatch.Text = "" Then
                    ErrorProvider.SetError(cboBatch, clsError.resourcesError.GetString("InvalidBatchDesc"))
                    gf_Validate = False
                    Exit Function
                ElseIf cboBatch.Text.Length > 250 Then
                    ErrorProvider.SetError(cboBatch, clsError.resourcesError.GetString("Max250Char"))
                    gf_Validate = False
                    Exit Function
                ElseIf txtPrefix.Text = "" Then
                    ErrorProvider.SetError(txtPrefix, clsError.resourcesError.GetString("InvalidPrefix"))
                    gf_Validate = False
                    Exit Function
                End If
            End If
            If txtImportLocation.Text = "" Then
                ErrorProvider.SetError(txtImportLocation, clsError.resourcesError.GetString("SelectFile"))
                gf_Validate = False
                Exit Function
            End If

            If txtExportLocation.Text = "" Then
                ErrorProvider.SetError(txtExportLocation, clsError.resourcesError.GetString("LocationBlank"))
                gf_Validate = False
                Exit Function
            End If

            ' The import path skips these four checks. Any other sType, including "Save", must
            ' name all four source columns.
            If sType <> "Import" Then
                If txtAccCode.Text = "" Then
                    ErrorProvider.SetError(txtAccCode, "Please define the Account Code.")
                    gf_Validate = False
                    Exit Function
                End If

                If txtDesc.Text = "" Then
                    ErrorProvider.SetError(txtDesc, "Please define the Description.")
                    gf_Validate = False
                    Exit Function
                End If

                If txtDr.Text = "" Then
                    ErrorProvider.SetError(txtDr, "Please define the Debit.")
                    gf_Validate = False
                    Exit Function
                End If

                If txtCr.Text = "" Then
                    ErrorProvider.SetError(txtCr, "Please define the Credit.")
                    gf_Validate = False
                    Exit Function
                End If
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_Validate = False
        End Try
    End Function
    ''' <summary>
    ''' Saves a batch by deleting any row with the same company and name and then inserting it
    ''' again, so an edit is a full replace. With bDelete True only the delete step runs. The
    ''' delete, both audit entries and the insert all run between gf_BeginTrans and gf_CommitTrans.
    ''' Any exception rolls back and returns False.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef dgExcel As FMerge_DataGridViewEntry, ByRef cboBatch As FMerge_LookUp, ByRef txtImportLocation As FMerge_TextBox, _
                                  ByRef txtExportLocation As FMerge_TextBox, ByRef txtStartRow As FMerge_NumberBox, ByRef txtAccCode As FMerge_TextBox, _
                                  ByRef txtDesc As FMerge_TextBox, ByRef txtDr As FMerge_TextBox, ByRef txtCr As FMerge_TextBox, ByRef txtPrefix As FMerge_TextBox, _
                                  ByRef bDelete As Boolean, ByRef sFormName As String) As Boolean
        Try


            ' The parameter sizes set the storage limits: 250 for the batch name, 350 for each
            ' directory, 50 for the four column fields and 20 for the prefix.
            Dim CompanyID As New SqlParameter("@CompanyID", SqlDbType.Int)
            Dim BatchName As New SqlParameter("@BatchName", SqlDbType.NVarChar, 250)
            Dim FromDirectory As New SqlParameter("@DefaultDirectory", SqlDbType.NVarChar, 350)
            Dim ToDirectory As New SqlParameter("@ToDirectory", SqlDbType.NVarChar, 350)
            Dim StartRow As New SqlParameter("@StartRow", SqlDbType.Int)
            Dim Debit As New SqlParameter("@Debit", SqlDbType.NVarChar, 50)
            Dim Credit As New SqlParameter("@Credit", SqlDbType.NVarChar, 50)
            Dim AccountCode As New SqlParameter("@AccountCode", SqlDbType.NVarChar, 50)
            Dim Description As New SqlParameter("@Description", SqlDbType.NVarChar, 50)
            Dim prefix As New SqlParameter("@Prefix", SqlDbType.NVarChar, 20)
            Dim sSql As String

            ' The delete procedure is named first because it runs on every call, both for a plain
            ' delete and ahead of a re-insert.
            sSql = "Finproc_Trx_AR_FormatExcel_BatchDelete"

            Call clsConnection.gf_BeginTrans()

            CompanyID.Value = gCompanyID
            BatchName.Value = cboBatch.Text
            FromDirectory.Value = txtImportLocation.Text

            ' A Delete audit entry is written only when the batch already exists, so saving a new
            ' batch logs only an Insert.
            If gf_RetrieveDeleteRecordFormatTB(cboBatch.Text) = 1 Then
                If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", cboBatch.Text, "", "", "", "", "", "Delete", True) Then
                    gf_SaveRecord = False
                    Exit Function
                End If
            End If
            ' The delete procedure is passed only the company and batch name, which pick the row
            ' to remove.
            Call clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSql, CompanyID, BatchName)
            If bDelete = False Then

                ' The Insert audit entry records the import and export locations along with the
                ' batch name. If it fails, the transaction is rolled back before the insert runs.
                If Not clsExtended.gf_AuditTrialInsert(sFormName, txtImportLocation.Text, txtExportLocation.Text, "", "", "", "", cboBatch.Text, "", "", "", "", "", "Insert", True) Then
                    Call clsConnection.gf_RollbackTrans()
                    gf_SaveRecord = False
                    Exit Function
                End If

                ' sSql is reused for the insert procedure, which receives all ten parameters,
                ' including those already filled in for the delete.
                sSql = "Finproc_Trx_AR_FormatExcel_BatchInsert"
                ToDirectory.Value = txtExportLocation.Text
                StartRow.Value = txtStartRow.Text
                AccountCode.Value = txtAccCode.Text
                Description.Value = txtDesc.Text
                Debit.Value = txtDr.Text
                Credit.Value = txtCr.Text
                prefix.Value = txtPrefix.Text
                Call clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, sSql, CompanyID, BatchName, FromDirectory, ToDirectory, _
                                               StartRow, AccountCode, Description, Debit, Credit, prefix)

            End If

            ' The commit is reached only if no step threw, so the delete and insert take effect
            ' together.
            Call clsConnection.gf_CommitTrans()
            gf_SaveRecord = True
        Catch ex As Exception
            clsConnection.gf_RollbackTrans()
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try
    End Function
    ''' <summary>
    ''' Returns 1 when a batch with this name exists for the current company and 0 otherwise. It
    ''' also returns 0 for an empty result or any exception. The name is built into the SQL text, so
    ''' each single quote is doubled first. For example, O'Neil becomes O''Neil.
    ''' </summary>
    Public Function gf_RetrieveDeleteRecordFormatTB(ByRef sBatchName As String) As Integer
        Try
            Dim lDatasetCtrl As New DataSet
            Dim strsqlstatement As String
            Dim intResult As Integer = 0, sNewdesc As String
            Dim intNum As Integer

            sNewdesc = sBatchName.Replace("'", "''")
            strsqlstatement = "SELECT COUNT(*) as NoOfBatch FROM Trx_AR_FormatExcel_Batch WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND BatchName = '" & sNewdesc & "' "

            lDatasetCtrl = clsConnection.gf_ExecuteDataset(strsqlstatement)

            If lDatasetCtrl.Tables.Count > 0 Then
                With lDatasetCtrl.Tables(0)

                    If .Rows.Count > 0 Then
                        ' COUNT(*) always yields one row, so reading row 0 is enough. Any count
                        ' above zero is reduced to the flag 1.
                        intNum = .Rows(0)("NoOfBatch")

                        If intNum > 0 Then
                            intResult = 1
                        Else
                            intResult = 0
                        End If

                    End If
                End With
            End If

            Return intResult

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Loads the stored settings for the batch named in the lookup through the select procedure. It
    ''' returns Nothing if the call throws, so callers must check for Nothing before use.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef cboBatch As FMerge_LookUp) As DataSet
        Try

            Dim sSqlStoredProcedure As String = "Finproc_Trx_AR_FormatExcel_BatchSelect"

            Dim CompanyID As New SqlParameter("@CompanyID", SqlDbType.Int)
            Dim BatchName As New SqlParameter("@BatchName", SqlDbType.NVarChar, 250)

            CompanyID.Value = gCompanyID
            BatchName.Value = cboBatch.Text

            Return clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, sSqlStoredProcedure, CompanyID, BatchName)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Turns a spreadsheet column letter into a 1-based column number. With iIndex = 1 only a
    ''' single letter A–Z is read, in either case, and anything else gives 0. With any other iIndex,
    ''' the first two characters are read as a two-letter column using 26 × first + second. For
    ''' example, "AB" gives 26 × 1 + 2 = 28, and "ZZ" gives 26 × 26 + 26 = 702. A string shorter
    ''' than two characters makes Substring throw, which is caught, so the result is 0.
    ''' </summary>
    Public Function gf_FindColumnNumber(ByRef iCol As String, ByRef iIndex As Integer) As Integer
        Dim cICol, lcICol1, lcICol2 As String
        Dim k1, k2 As Integer
        Try
            gf_FindColumnNumber = 0
            If iIndex = 1 Then
                Select Case iCol
                    Case "A", "a"
                        gf_FindColumnNumber = 1
                    Case "B", "b"
                        gf_FindColumnNumber = 2
                    Case "C", "c"
                        gf_FindColumnNumber = 3
                    Case "D", "d"
                        gf_FindColumnNumber = 4
                    Case "E", "e"
                        gf_FindColumnNumber = 5
                    Case "F", "f"
                        gf_FindColumnNumber = 6
                    Case "G", "g"
                        gf_FindColumnNumber = 7
                    Case "H", "h"
                        gf_FindColumnNumber = 8
                    Case "I", "i"
                        gf_FindColumnNumber = 9
                    Case "J", "j"
                        gf_FindColumnNumber = 10
                    Case "K", "k"
                        gf_FindColumnNumber = 11
                    Case "L", "l"
                        gf_FindColumnNumber = 12
                    Case "M", "m"
                        gf_FindColumnNumber = 13
                    Case "N", "n"
                        gf_FindColumnNumber = 14
                    Case "O", "o"
                        gf_FindColumnNumber = 15
                    Case "P", "p"
                        gf_FindColumnNumber = 16
                    Case "Q", "q"
                        gf_FindColumnNumber = 17
                    Case "R", "r"
                        gf_FindColumnNumber = 18
                    Case "S", "s"
                        gf_FindColumnNumber = 19
                    Case "T", "t"
                        gf_FindColumnNumber = 20
                    Case "U", "u"
                        gf_FindColumnNumber = 21
                    Case "V", "v"
                        gf_FindColumnNumber = 22
                    Case "W", "w"
                        gf_FindColumnNumber = 23
                    Case "X", "x"
                        gf_FindColumnNumber = 24
                    Case "Y", "y"
                        gf_FindColumnNumber = 25
                    Case "Z", "z"
                        gf_FindColumnNumber = 26
                End Select
            Else
                cICol = iCol
                lcICol1 = cICol.Substring(0, 1)
                lcICol2 = cICol.Substring(1, 1)
                ' Each character is resolved through the single-letter branch of this same
                ' function. A character that is not a letter counts as 0, so "A1" gives 26 × 1 + 0
                ' = 26.
                k1 = gf_FindColumnNumber(lcICol1, 1)
                k2 = gf_FindColumnNumber(lcICol2, 1)
                gf_FindColumnNumber = (26 * k1) + k2
            End If
            Return gf_FindColumnNumber
        Catch ex As Exception
            gf_FindColumnNumber = 0
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Sets ichk, passed ByRef, to one less than the smallest of the four column numbers. This is
    ''' the count of columns before the leftmost selected one. For example, columns 3, 5, 2 and 4
    ''' give ichk = 2 − 1 = 1.
    ''' </summary>
    Public Function gf_ChkColumnNo(ByRef iCol1 As Integer, ByRef iCol2 As Integer, ByRef iCol3 As Integer, ByRef iCol4 As Integer, ByRef ichk As Integer, ByRef sExtensionPart As String) As Boolean
        Try
            Dim jtemp, jtemp1, jtemp2, jtemp3 As Integer

            ichk = iCol1
            If ichk > iCol2 Then ichk = iCol2
            If ichk > iCol3 Then ichk = iCol3
            If ichk > iCol4 Then ichk = iCol4
            ichk = ichk - 1
            jtemp = iCol1
            jtemp1 = iCol2
            jtemp2 = iCol3
            jtemp3 = iCol4
            iCol1 = jtemp
            iCol2 = jtemp1
            iCol3 = jtemp2
            iCol4 = jtemp3

            Exit Function
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns the largest of the four column numbers, which is the rightmost column in use. For
    ''' example, 2, 5, 3 and 4 give 5. It returns 0 on an exception.
    ''' </summary>
    Public Function gf_RetrieveLastColumn(ByRef intCol1 As Integer, ByRef intCol2 As Integer, ByRef intCol3 As Integer, ByRef intCol4 As Integer) As Integer
        Try
            Dim intMax As Integer
            intMax = intCol1
            If intMax < intCol2 Then intMax = intCol2
            If intMax < intCol3 Then intMax = intCol3
            If intMax < intCol4 Then intMax = intCol4
            gf_RetrieveLastColumn = intMax
        Catch ex As Exception
            gf_RetrieveLastColumn = 0
        End Try
    End Function
    ''' <summary>
    ''' Copies cells A1:Z10000 of the named sheet into a new workbook through Excel automation. It
    ''' adds a filler row on top and saves the result as a fixed-name temporary .xls file in the
    ''' export folder. The full path of that file comes back through strNewExportLocation. Because
    ''' the name is fixed, each call overwrites the previous temporary file in that folder.
    ''' </summary>
    Public Function gf_CreateTempFile(ByRef strLocation As String, ByRef sExcelSheetName As String, ByRef strExportLocation As String, ByRef strNewExportLocation As String, ByRef iCol4 As Integer, ByRef sAccCodeCol As String, ByRef sAccDescCol As String) As Boolean
        Dim ExcelApp As New Microsoft.Office.Interop.Excel.ApplicationClass, xlWorkBook As Microsoft.Office.Interop.Excel.Workbook
        Dim NewWBk As Microsoft.Office.Interop.Excel.Workbook
        Dim xlWSheet As New Microsoft.Office.Interop.Excel.WorksheetClass, NewWSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim MissingVar As Object = System.Reflection.Missing.Value
        Try
            ExcelApp = New Microsoft.Office.Interop.Excel.ApplicationClass()

            NewWBk = ExcelApp.Workbooks.Add(MissingVar)

            NewWSheet = CType(NewWBk.Sheets("Sheet1"), Excel.Worksheet)
            ' Turning off alerts lets SaveAs replace an existing temporary file without a prompt.
            ExcelApp.DisplayAlerts = False

            xlWorkBook = ExcelApp.Workbooks.Open(strLocation)

            xlWSheet = CType(xlWorkBook.Sheets(sExcelSheetName), Excel.Worksheet)

            ' The account code and description columns are set to text format in the source sheet
            ' before copying. Pasting carries the format over, so codes are treated as text rather
            ' than numbers.
            xlWSheet.Range(sAccCodeCol & "1", sAccCodeCol & "10000").NumberFormat = "@"
            xlWSheet.Range(sAccDescCol & "1", sAccDescCol & "10000").NumberFormat = "@"

            xlWSheet.Range("A1", "Z10000").Copy()
            NewWSheet.Paste()

            ' Inserting a row above the pasted data moves every source row down by one in the
            ' temporary sheet.
            CType(NewWSheet.Rows(1), Excel.Range).insert()

            ' Row 1 gets the value 1 in each column from 1 to iCol4, so each column up to the last
            ' used one has something in its first row.
            For i As Integer = 1 To iCol4
                NewWSheet.Cells(1, i) = 1
            Next

            strNewExportLocation = strExportLocation & "\" & "TempFilezzz000999.xls"

            Try
                ' A workbook opened from a web path is saved in place instead, so the new workbook
                ' is not written to the export folder in that case.
                If xlWorkBook.Path.Contains("http") = False Then
                    NewWBk.SaveAs(strNewExportLocation, , , , , , Microsoft.Office.Interop.Excel.XlSaveAsAccessMode.xlNoChange)
                Else
                    xlWorkBook.Save()
                End If

            Catch ex As Exception
                clsExtended.gf_KillExcelProcess(ExcelApp, xlWorkBook)
            Finally

            End Try

            ' Excel is shut down through clsExtended.gf_KillExcelProcess on the normal path as
            ' well, since the inner catch swallows save errors and execution continues here.
            clsExtended.gf_KillExcelProcess(ExcelApp, xlWorkBook)

        Catch ex As Exception

            clsExtended.gf_KillExcelProcess(ExcelApp, xlWorkBook)

        End Try

    End Function
    ''' <summary>
    ''' Reads one worksheet through the ACE OLE DB provider into lDataset, in two passes. The first
    ''' pass reads the whole sheet to check its row count, an optional header row and the column
    ''' count. The second pass selects only the four chosen columns, starting at StartRow. The
    ''' Boolean result is False for a wrong header, too few columns, no matching data rows or an
    ''' exception. sErrorType is set to "WrongHeader" only when the header check fails.
    ''' </summary>
    Public Function ExcelConnection(ByRef strLocation As String, ByRef lDataset As DataSet, ByRef lDatasetCOA As DataSet, ByRef ExcelSheetName As String, ByRef StartRow As String, ByRef AccCode As Integer, ByRef DescCo As Integer, ByRef DrCo As Integer, ByRef CrCo As Integer, Optional ByRef bValidation As Boolean = False, Optional ByRef bSelectHeader As Boolean = False, Optional ByRef sErrorType As String = "", Optional ByRef bIsGroupBySelectionType As Boolean = False, Optional ByRef sGroupByCurrentWorksheetName As String = "") As Boolean
        Dim strConnectionString As String
        ' HDR=No makes the provider name columns F1, F2 and so on by position, which the numeric
        ' column arguments rely on. IMEX=1 makes mixed-type columns read as text.
        strConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + strLocation + "; Extended Properties=" & Chr(34) & "Excel 12.0 Xml" & _
        ";HDR=No;IMEX=1;FirstRowHasNames=0;" & Chr(34)

        Dim blnResult As Boolean = True
        Dim OleDbConnection As New OleDb.OleDbConnection(strConnectionString)
        Dim OleDbCommand As New OleDb.OleDbCommand
        Dim OleDbDataAdapter As New OleDb.OleDbDataAdapter()
        Dim OleDbConnection_COA As New OleDb.OleDbConnection(strConnectionString)
        Dim OleDbCommand_COA As New OleDb.OleDbCommand
        Dim OleDbDataAdapter_COA As New OleDb.OleDbDataAdapter()
        Dim lDataSet_COA As New System.Data.DataSet
        Dim lDataSetRowsCount As New DataSet
        ExcelConnection = True

        Try

            OleDbCommand_COA.CommandText = "SELECT * FROM [" & ExcelSheetName & "$]"
            OleDbDataAdapter_COA.SelectCommand = OleDbCommand_COA
            OleDbDataAdapter_COA.SelectCommand.Connection = OleDbConnection_COA
            OleDbConnection_COA.Open()
            ' This full-sheet read is used only for the checks below. The imported rows come from
            ' the second query.
            OleDbDataAdapter_COA.Fill(lDataSetRowsCount, "ImportTable")
            OleDbConnection_COA.Close()

            With lDataSetRowsCount
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        ' At least two rows are needed. With one row or fewer, blnResult becomes
                        ' False but the return value stays True, and lDataset is replaced by an
                        ' empty table further down.
                        If .Rows.Count > 1 Then
                            ' When a header is expected, the first four cells of row 0 must read
                            ' code, description, debit and credit in that order. Case is ignored,
                            ' but the text must match exactly otherwise.
                            If bSelectHeader = True Then
                                If .Rows(0)("F1").ToString.ToLower = "code" Then
                                    If .Rows(0)("F2").ToString.ToLower = "description" Then
                                        If .Rows(0)("F3").ToString.ToLower = "debit" Then
                                            If .Rows(0)("F4").ToString.ToLower = "credit" Then
                                                blnResult = True
                                            Else
                                                sErrorType = "WrongHeader"
                                                blnResult = False
                                                ExcelConnection = False
                                            End If

                                        Else
                                            sErrorType = "WrongHeader"
                                            blnResult = False
                                            ExcelConnection = False
                                        End If
                                    Else
                                        sErrorType = "WrongHeader"
                                        blnResult = False
                                        ExcelConnection = False
                                    End If
                                Else
                                    sErrorType = "WrongHeader"
                                    blnResult = False
                                    ExcelConnection = False
                                End If

                            End If
                            If blnResult = True Then
                                ' Each chosen column number must not exceed the sheet's column
                                ' count. For example, a credit column of 6 on a five-column sheet
                                ' fails here.
                                If .Columns.Count >= AccCode Then
                                    If .Columns.Count >= DescCo Then
                                        If .Columns.Count >= DrCo Then
                                            If .Columns.Count >= CrCo Then
                                                blnResult = True
                                            Else
                                                blnResult = False
                                                ExcelConnection = False
                                            End If
                                        Else
                                            blnResult = False
                                            ExcelConnection = False
                                        End If
                                    Else
                                        blnResult = False
                                        ExcelConnection = False
                                    End If
                                Else
                                    blnResult = False
                                    ExcelConnection = False
                                End If
                            
                            End If
                        Else
                            blnResult = False
                        End If
                    End With
                End If
            End With

            'import the correct column in excel into dataset
            If blnResult = True Then
                ' The query aliases the chosen columns and reads from column A of the start row
                ' down to Z65536. Rows with a null or empty code or description are dropped. For
                ' example, AccCode 1, DescCo 2, DrCo 5, CrCo 6 and StartRow "3" select F1 AS COA,
                ' F2 AS Level4, F5 AS Debit and F6 AS Credit from [Sheet$A3:Z65536].
                If bIsGroupBySelectionType = False Then
                    OleDbCommand.CommandText = "SELECT F" & AccCode & " AS COA,F" & DescCo & " AS Level4, F" & DrCo & "  AS Debit,F" & CrCo & " AS Credit FROM [" & ExcelSheetName & "$A" & StartRow & ":Z65536]WHERE IsNull([F" & AccCode & "]) = False AND IsNull([F" & DescCo & "])=False AND IsEmpty([F" & AccCode & "])=False AND IsEmpty([F" & DescCo & "])=False "
                Else
                    ' When grouping is on, a constant WorksheetName column is added with the
                    ' current sheet's name. Its single quotes are doubled because the name is
                    ' placed inside a SQL literal.
                    OleDbCommand.CommandText = "SELECT F" & AccCode & " AS COA,F" & DescCo & " AS Level4, F" & DrCo & "  AS Debit,F" & CrCo & " AS Credit, '" & sGroupByCurrentWorksheetName.Replace("'", "''") & "' AS WorksheetName FROM [" & ExcelSheetName & "$A" & StartRow & ":Z65536]WHERE IsNull([F" & AccCode & "]) = False AND IsNull([F" & DescCo & "])=False AND IsEmpty([F" & AccCode & "])=False AND IsEmpty([F" & DescCo & "])=False "
                End If

                OleDbDataAdapter.SelectCommand = OleDbCommand
                OleDbDataAdapter.SelectCommand.Connection = OleDbConnection
                OleDbConnection.Open()
                ' Fill adds to or merges into whatever "ImportTable" the caller's dataset already
                ' holds, and checking table 0 afterwards assumes that is the only table.
                OleDbDataAdapter.Fill(lDataset, "ImportTable")
                OleDbConnection.Close() 'close the connection to excel file

                With lDataset
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count = 0 Then
                                ExcelConnection = False
                            End If
                        End With
                    Else
                        ExcelConnection = False
                    End If
                End With
            Else
                ' On a failed check, both ByRef datasets are pointed at the full-sheet dataset
                ' with its rows removed. The caller therefore gets an empty table instead of
                ' Nothing.
                With lDataSetRowsCount
                    .Tables(0).Rows.Clear()
                    lDataset = lDataSetRowsCount
                    lDatasetCOA = lDataSetRowsCount
                End With
            End If
        Catch ex As Exception
            ExcelConnection = False
        Finally
            OleDbCommand.Dispose()
            OleDbConnection.Close()
        End Try
    End Function
    'To handle Excel column
    Public Function gf_HandleExcelColumn(ByRef ExcelDataset As DataSet, ByRef dgvDetails As DrateTix.FMerge_DataGridViewEntry, ByRef iRow As Integer, ByRef sWorksheetName As String) As Boolean
        Dim lDataset As DataSet
        Try
            gf_HandleExcelColumn = True

            With ExcelDataset
                If .Tables.Count > 0 Then
                    If .Tables(0).Rows.Count > 0 Then
                        lDataset = New DataSet
                        gf_CreateTableColumn(lDataset)
                        With lDataset
                            If .Tables.Count > 0 Then
                                With .Tables(0)
                                    .Columns(0).ColumnName = "COA"
                                    .Columns(1).ColumnName = "Level4"
                                End With
                            End If
                        End With
                    End If
                End If
            End With


            With ExcelDataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        ' A DataColumn with no Caption of its own reports its ColumnName as its
                        ' Caption, so this rename is what the later Caption = "Code" test sees.
                        .Columns(0).ColumnName = "Code"
                        .Columns(1).ColumnName = "Desc"
                    End With
                End If
            End With

            If Not gf_ImportExcelValidation(ExcelDataset, dgvDetails, iRow, sWorksheetName) Then
                gf_HandleExcelColumn = False
                Exit Function
            End If
            With ExcelDataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        .Columns(0).ColumnName = "COA"
                        .Columns(1).ColumnName = "Level4"
                    End With
                End If
            End With

        Catch ex As Exception
            gf_HandleExcelColumn = False
        End Try
    End Function
    ''' <summary>
    ''' Replaces every table in the dataset with one empty "ImportTable". The columns are two
    ''' strings, Code and Desc, and two doubles, Debit and Credit.
    ''' </summary>
    Public Sub gf_CreateTableColumn(ByRef lDataset As DataSet)
        Dim TableColumn As DataTable
        Try
            TableColumn = New DataTable("ImportTable")

            With TableColumn
                .Columns.Add("Code", GetType(String))
                .Columns.Add("Desc", GetType(String))
                .Columns.Add("Debit", GetType(Double))
                .Columns.Add("Credit", GetType(Double))
            End With

            If lDataset.Tables.Count > 0 Then lDataset.Tables.Clear()
            lDataset.Tables.Add(TableColumn)

            Exit Sub
        Catch ex As Exception

        End Try
    End Sub
    'To handle validation for data imported by excel for Trial Balance
    Public Function gf_ImportExcelValidation(ByRef lExcelDataset As DataSet, ByRef dgvDetails As DrateTix.FMerge_DataGridViewEntry, ByRef iRow As Integer, ByRef sWorksheetName As String) As Boolean
        Dim errMessage = "", errType = ""
        Try
            gf_ImportExcelValidation = True
            With lExcelDataset.Tables(0)
                If .Rows.Count = 0 Then
                    errType = "ImportTBError"
                    errMessage = clsError.resourcesError.GetString("TBConvertFail")
                    Call gf_ErrorMessageHandling(dgvDetails, iRow, errType, errMessage)
                    gf_ImportExcelValidation = False
                    Exit Function
                End If
                ' This passes only after gf_HandleExcelColumn has renamed column 0 to "Code". A
                ' table with its original column names is rejected as an invalid file.
                If .Columns.Item(0).Caption <> "Code" Then
                    errType = "ImportTBError"
                    errMessage = clsError.resourcesError.GetString("InvalidFile")
                    Call gf_ErrorMessageHandling(dgvDetails, iRow, errType, errMessage)
                    gf_ImportExcelValidation = False
                    Exit Function
                End If
                For i = 0 To .Rows.Count - 1
                    If clsExtended.IsDBStrNull(.Rows.Item(i)(0)).Length = 0 Then
                        errType = "ImportTBError"
                        errMessage = "Not allow to blank," & vbCrLf & "at row " & i + 2 & " in Code for " & sWorksheetName & " worksheet"
                        Call gf_ErrorMessageHandling(dgvDetails, iRow, errType, errMessage)
                        gf_ImportExcelValidation = False
                        Exit Function
                    End If
                    If clsExtended.IsDBStrNull(.Rows.Item(i)(1)).Length = 0 Then
                        errType = "ImportTBError"
                        errMessage = "Not allow to blank," & vbCrLf & "at row " & i + 2 & "In Description for " & sWorksheetName & " worksheet"
                        Call gf_ErrorMessageHandling(dgvDetails, iRow, errType, errMessage)
                        gf_ImportExcelValidation = False
                        Exit Function
                    End If
                    If clsExtended.IsDBStrNull(.Rows.Item(i)(0)).Length > 20 Then
                        errType = "ImportTBError"
                        errMessage = "Code is over 20 characters, at Row " & i + 2 & " in " & sWorksheetName & _
                             " Worksheet" & vbCrLf & "please truncate the number of character before import"
                        Call gf_ErrorMessageHandling(dgvDetails, iRow, errType, errMessage)
                        gf_ImportExcelValidation = False
                        Exit Function
                    End If
                    If clsExtended.IsDBStrNull(.Rows.Item(i)(1)).Length > 100 Then
                        errType = "ImportTBError"
                        errMessage = "Description is over 100 characters, at Row " & i + 2 & " in " & sWorksheetName & _
                             " Worksheet" & vbCrLf & "please truncate the number of character before import"
                        Call gf_ErrorMessageHandling(dgvDetails, iRow, errType, errMessage)
                        gf_ImportExcelValidation = False
                        Exit Function
                    End If
                    ' An empty debit or credit is allowed. Only a non-empty value has to pass
                    ' IsNumeric.
                    If clsExtended.IsDBStrNull(.Rows.Item(i)(2)).Length > 0 Then
                        If Not (IsNumeric(.Rows.Item(i)(2))) Then
                            errType = "ImportTBError"
                            errMessage = "Invalid value in debit," & vbCrLf & "at row " & i + 2 & " in " & _
                            sWorksheetName & " Worksheet, is allow number only"
                            Call gf_ErrorMessageHandling(dgvDetails, iRow, errType, errMessage)
                            gf_ImportExcelValidation = False
                            Exit Function
                        End If
                    End If
                    If clsExtended.IsDBStrNull(.Rows.Item(i)(3)).Length > 0 Then
                        If Not (IsNumeric(.Rows.Item(i)(3))) Then
                            errType = "ImportTBError"
                            errMessage = "Invalid value in credit," & vbCrLf & "at row " & i + 2 & " in " & _
                            sWorksheetName & " Worksheet, is allow number only"
                            Call gf_ErrorMessageHandling(dgvDetails, iRow, errType, errMessage)
                            gf_ImportExcelValidation = False
                            Exit Function
                        End If
                    End If
                    ' The limit of 10000000000000 keeps amounts to 13 integer digits. For example,
                    ' 9999999999999.99 passes and 10000000000000 fails. A value that IsNumeric
                    ' accepts but CDbl cannot convert is reported as not a number by the inner
                    ' catch.
                    If clsExtended.IsDBStrNull(.Rows.Item(i)(2)) <> "" Then
                        Dim de As Double
                        Try
                            de = CDbl(clsExtended.IsDBStrNull(.Rows.Item(i)(2)))
                            If de >= 10000000000000 Then
                                errType = "ImportTBError"
                                errMessage = "Invalid Value,Please enter value less than 13 digits, " & vbCrLf & "at row " & i + 2 & " in Debit for " & sWorksheetName & " worksheet"
                                Call gf_ErrorMessageHandling(dgvDetails, iRow, errType, errMessage)
                                gf_ImportExcelValidation = False
                                Exit Function
                            End If
                        Catch ex As Exception
                            errType = "ImportTBError"
                            errMessage = "Invalid value in debit," & vbCrLf & "at row " & i + 2 & " in " & _
                           sWorksheetName & " Worksheet, is allow number only"
                            Call gf_ErrorMessageHandling(dgvDetails, iRow, errType, errMessage)
                            gf_ImportExcelValidation = False
                            Exit Function
                        End Try
                    End If
                    If clsExtended.IsDBStrNull(.Rows.Item(i)(3)) <> "" Then

                        Dim de1 As Double
                        Try
                            de1 = CDbl(clsExtended.IsDBStrNull(.Rows.Item(i)(3)))
                            If de1 >= 10000000000000 Then
                                errType = "ImportTBError"
                                errMessage = "Invalid Value,Please enter value less than 13 digits, " & vbCrLf & "at row " & i + 2 & " in Credit for " & sWorksheetName & " worksheet"
                                Call gf_ErrorMessageHandling(dgvDetails, iRow, errType, errMessage)
                                gf_ImportExcelValidation = False
                                Exit Function
                            End If
                        Catch ex As Exception
                            errType = "ImportTBError"
                            errMessage = "Invalid value in credit," & vbCrLf & "at row " & i + 2 & " in " & _
                           sWorksheetName & " Worksheet, is allow number only"
                            Call gf_ErrorMessageHandling(dgvDetails, iRow, errType, errMessage)
                            gf_ImportExcelValidation = False
                            Exit Function
                        End Try
                    End If
                Next
            End With
            Return gf_ImportExcelValidation
        Catch ex As Exception
            gf_ImportExcelValidation = False
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Turns an error type into text and shows it in the "Status" cell of grid row iRow with a
    ''' light yellow background. For "ImportTBError", the optional argument is used as the message
    ''' itself. For the missing-worksheet and missing-L5 types, it is added to the message as a rule
    ''' code. An empty or unknown type leaves the cell blank but still colors it. The function
    ''' always ends by returning False.
    ''' </summary>
    Public Function gf_ErrorMessageHandling(ByRef dgvDetails As DrateTix.FMerge_DataGridViewEntry, ByRef iRow As Integer, ByRef sErrorType As String, Optional ByRef sRuleCode As String = Nothing) As Boolean
        gf_ErrorMessageHandling = True
        Dim drRow As DataGridViewRow
        Dim dgcCell As DataGridViewCell
        Dim sError As String = ""
        If sErrorType <> "" Then
            If sErrorType = "FileIsOpened" Then
                sError = clsError.resourcesError.GetString("FileIsOpened")
            ElseIf sErrorType = "FileNotExits" Then
                sError = clsError.resourcesError.GetString("FileNotExits")
            ElseIf sErrorType = "MissingWorksheet" Then
                sError = "There are few worksheet missing in the excel file, please go to Converting Rule Setup and check for missing worksheet for rule code " & sRuleCode
            ElseIf sErrorType = "MissingTBWorksheet" Then
                sError = clsError.resourcesError.GetString("MissingTBWorksheet")
            ElseIf sErrorType = "MissingL5Code" Then
                sError = "There are some L5 code missing for this rule, please go to Converting Rule Setup and look for Rule Code " & sRuleCode
            ElseIf sErrorType = "NoEffectivePeriod" Then
                sError = clsError.resourcesError.GetString("NoEffectivePeriod")
            ElseIf sErrorType = "ErrorOccur" Then
                sError = clsError.resourcesError.GetString("ErrorOccur")
            ElseIf sErrorType = "SpecifyFileExtension" Then
                sError = clsError.resourcesError.GetString("SpecifyFileExtension")
            ElseIf sErrorType = "ImportTBError" Then
                sError = sRuleCode
            End If
        End If

        ' The row is found by index, so iRow must be a valid row of dgvDetails, and that grid must
        ' have a column named "Status".
        drRow = dgvDetails.Rows(iRow)
        dgcCell = drRow.Cells("Status")
        dgcCell.Value = sError
        dgcCell.Style.BackColor = Color.LightGoldenrodYellow
        gf_ErrorMessageHandling = False
    End Function
    'To handled the rounding to 0.00
    Public Function gf_RoundingDiffComputation(ByRef lExcelDataset As DataSet) As Boolean
        Try
            Dim i As Integer
            gf_RoundingDiffComputation = True
            With lExcelDataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For i = 0 To .Rows.Count - 1
                                .Rows(i)("Debit") = Math.Round(clsExtended.IsDBNumberNull((.Rows(i)("Debit"))), 2)
                                .Rows(i)("Credit") = Math.Round(clsExtended.IsDBNumberNull((.Rows(i)("Credit"))), 2)

                            Next
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gf_RoundingDiffComputation = False
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Removes every space character from the COA column of each row, so "1000 - 01" becomes
    ''' "1000-01". Only the plain space is removed; tabs and other whitespace stay. The table must
    ''' already have a column named COA, which gf_HandleExcelColumn restores after validation.
    ''' </summary>
    Public Function gf_TrancateCodeSpace(ByRef lExcelDataset As DataSet) As Boolean
        Try
            Dim i As Integer
            gf_TrancateCodeSpace = True
            Dim lTempAccountCode As String
            With lExcelDataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            For i = 0 To .Rows.Count - 1
                                lTempAccountCode = clsExtended.IsDBStrNull(.Rows(i)("COA"))
                                lTempAccountCode = lTempAccountCode.Replace(" ", "")

                                .Rows(i)("COA") = lTempAccountCode
                            Next
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gf_TrancateCodeSpace = False
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Opens a saved workbook through Excel automation and sets the number format of the debit and
    ''' credit columns on its "TB" sheet. When a rounding-difference row is given, that row is
    ''' highlighted. The workbook is then saved over itself.
    ''' </summary>
    Public Function gf_ChangeExcelFormat(ByRef strLocation As String, ByRef sDebitCol As String, ByRef sCreditCol As String, ByRef intRoundingDiffRow As Integer) As Boolean
        Dim xlExcel As New Microsoft.Office.Interop.Excel.ApplicationClass, xlWorkBook As Microsoft.Office.Interop.Excel.Workbook
        Dim xlWSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim MissingVar As Object = System.Reflection.Missing.Value
        Try
            xlExcel = New Microsoft.Office.Interop.Excel.ApplicationClass()
            xlWorkBook = xlExcel.Workbooks.Open(strLocation)
            xlWSheet = CType(xlWorkBook.Sheets("TB"), Excel.Worksheet)
            xlExcel.DisplayAlerts = False

            xlWSheet.Range(sDebitCol & "1", sDebitCol & "10000").NumberFormat = "0.00"
            xlWSheet.Range(sCreditCol & "1", sCreditCol & "10000").NumberFormat = "0.00"

            ' This second assignment replaces the "0.00" set just above, so the format that
            ' remains is whatever MimetiaDecimalFormat holds.
            xlWSheet.Range(sDebitCol & "1", sDebitCol & "10000").NumberFormat = MimetiaDecimalFormat
            xlWSheet.Range(sCreditCol & "1", sCreditCol & "10000").NumberFormat = MimetiaDecimalFormat

            ' The row is shifted down by one before highlighting. For example, intRoundingDiffRow
            ' 15 colors A16:D16 with palette index 8. A value of 0 or below leaves the sheet
            ' unhighlighted.
            If intRoundingDiffRow > 0 Then
                xlWSheet.Range("A" & CStr(intRoundingDiffRow + 1) & ":D" & intRoundingDiffRow + 1).Interior.ColorIndex = 8
            End If

            Try

                If xlWorkBook.Path.Contains("http") = False Then
                    xlWorkBook.SaveAs(strLocation, , , , , , Microsoft.Office.Interop.Excel.XlSaveAsAccessMode.xlNoChange)
                Else
                    xlWorkBook.Save()
                End If

            Catch ex As Exception
                clsExtended.gf_KillExcelProcess(xlExcel, xlWorkBook)
            Finally
            End Try
            clsExtended.gf_KillExcelProcess(xlExcel, xlWorkBook)
            Exit Function

        Catch ex As Exception
            clsExtended.gf_KillExcelProcess(xlExcel, xlWorkBook)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Renders the first table of inDataset through the TB report into Excel bytes and writes them
    ''' to a file in strLocation. The full path comes back through strPath. FileMode.Create replaces
    ''' any existing file with the same name.
    ''' </summary>
    Public Function gf_ExecuteExcel(ByVal inDataset As DataSet, ByRef strLocation As String, ByRef FileName As String, ByRef WorkSheet As String, ByVal Prefix As String, Optional ByRef strPath As String = "") As Boolean
        Dim bytes As Byte()
        Dim encoding, mimeType As String
        Dim stream As FileStream
        Dim g_intPosition, intPosition As Integer
        Dim DeviceInfo As String
        Dim reportViewer As New ReportViewer()
        Dim RptDatasetName, RptFileName, RptName As String
        Dim Warning As Warning() = Nothing
        Dim streamids As String() = Nothing
        DeviceInfo = ""
        encoding = ""
        mimeType = ""

        intPosition = 0
        g_intPosition = 0

        ' Without a worksheet name, the file name is forced to end in .xls. "Jan" becomes
        ' "Jan.xls", and "Jan.xlsx" becomes "Jan.xls" through the replace. The first test does not
        ' append here, because ".xls" is already found inside ".xlsx".
        If WorkSheet = "" Then
            intPosition = FileName.IndexOf(".xls")
            g_intPosition = FileName.IndexOf(".xlsx")
            If intPosition = -1 Then
                FileName = FileName & ".xls"
            End If
            If g_intPosition <> -1 Then
                FileName = FileName.Replace(".xlsx", ".xls")
            End If
        End If

        RptName = "Trial Balance"
        RptFileName = "TB.rdlc"
        RptDatasetName = "DS_Temp_Rpt_QuanliyingSummary"
        ' A non-empty prefix gets an underscore, so prefix "ABC" and file "Jan.xls" give
        ' "ABC_Jan.xls".
        If Prefix <> "" Then
            Prefix = Prefix & "_"
        End If
        If WorkSheet = "" Then
            strPath = strLocation & "\" & Prefix & "" & FileName
        Else
            strPath = strLocation & "\" & Prefix & "" & FileName & "(" & WorkSheet & ").xls"
        End If
        gf_ExecuteReport(inDataset, RptName, RptDatasetName, RptFileName, reportViewer)

        ' The report must be fully set up by gf_ExecuteReport before this Render call. The "Excel"
        ' format produces the bytes written below.
        bytes = reportViewer.LocalReport.Render("Excel", Nothing, DeviceInfo, encoding, mimeType, streamids, Warning)
        stream = New FileStream(strPath, FileMode.Create)
        Try
            stream.Write(bytes, 0, bytes.Length)

        Catch ex As Exception

        Finally
            ' Flush and Dispose run even if Write throws, so the file handle and the report viewer
            ' are released either way.
            stream.Flush()
            stream.Dispose()
            reportViewer.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Resets the viewer, points it at the embedded resource "FinDefTax." plus the given report
    ''' file, and binds the first table of inDataset under the given data source name. That name
    ''' must match the dataset name defined in the report. Both report parameters, ReportName and
    ''' CompanyName, get sReportName. Any error is shown in a message box rather than passed on.
    ''' </summary>
    Public Function gf_ExecuteReport(ByVal inDataset As DataSet, ByRef sReportName As String, ByRef sDatasetSource As String, ByRef sEmbeddedReportName As String, ByRef RptViewer As ReportViewer) As Boolean

        Try

            ' The array has room for three parameters, but only the first two are filled and
            ' passed to SetParameters.
            Dim Parameters(2) As ReportParameter

            RptViewer.Reset()
            RptViewer.LocalReport.ReportEmbeddedResource = "FinDefTax." & sEmbeddedReportName
            RptViewer.Name = sReportName

            RptViewer.LocalReport.DataSources.Add(New ReportDataSource(sDatasetSource, inDataset.Tables(0)))

            Parameters(0) = New ReportParameter("ReportName", sReportName)
            Parameters(1) = New ReportParameter("CompanyName", sReportName)
            RptViewer.LocalReport.SetParameters(New ReportParameter() {Parameters(0), Parameters(1)})

            RptViewer.RefreshReport()

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Checks whether the user's group may save (blnIsSave True) or delete (False) on the form
    ''' identified by sCode, through clsData. An exception is logged and the result is False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef sCode As String, ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True
            If blnIsSave = True Then
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowSaveForm(sCode, clsData.UserGroupId)
            Else
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowDeleteForm(sCode, clsData.UserGroupId)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
    ''' <summary>
    ''' Checks whether the user's group may run batch processing on the form identified by sCode,
    ''' through clsData. An exception is logged and the result is False.
    ''' </summary>
    Public Function gf_ValidateBatchProcessUserSecurities(ByRef sCode As String) As Boolean
        Try
            gf_ValidateBatchProcessUserSecurities = True

            gf_ValidateBatchProcessUserSecurities = clsData.gf_ValidateAllowProcessForm(sCode, clsData.UserGroupId)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateBatchProcessUserSecurities = False
        End Try
    End Function
End Class
