' Stand-in for System.Data.OleDb with the ACE provider (Microsoft.ACE.OLEDB.12.0) reading the
' sheets of an Excel workbook. Mono has no OLE DB: its OleDbConnection throws "OleDb is not
' implemented" and its finalizer then ends the process. These classes are declared in the
' namespaces FinDefTax.OleDb (the implementation) and FinDefTax (the same names, inheriting it).
' VB binds a name in the program's own namespace before its Imports, so FinDefTax's
' "Imports System.Data.OleDb" + "OleDbCommand" and its "OleDb.OleDbConnection" reach these classes
' without a change to the program.
'
' What it reads: the workbook named by "Data Source", through NPOI, with the queries the program
' sends:
'   SELECT * FROM [Sheet$]                 the sheet's used range
'   SELECT * FROM [Sheet$A1:V100]          that range (rows end at the sheet's last used row)
'   SELECT F1 AS COA, 'text' AS Name FROM [Sheet$A4:Z65536] WHERE IsNull([F1]) = False AND ...
' HDR=YES (the default) takes the column names from the range's first row (a blank heading is
' named Fn); HDR=No names the columns F1, F2... from the range's first column. IMEX=1: a column
' whose cells are all numbers comes back as Double, all dates as DateTime, all True/False as
' Boolean; any other column as text, each cell as the sheet shows it. Empty cells are DBNull.
' WHERE takes IsNull([col]) and IsEmpty([col]) compared with True or False, and [col] <> '' (a cell that is
' neither empty nor blank text), joined by AND.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports NPOI.SS.UserModel

Namespace FinDefTax.OleDb

    Public Class OleDbConnectionStringBuilder
        Inherits DbConnectionStringBuilder

        Public Property Provider As String
            Get
                Return If(ContainsKey("Provider"), CStr(Me("Provider")), "")
            End Get
            Set(ByVal value As String)
                Me("Provider") = value
            End Set
        End Property

        Public Property DataSource As String
            Get
                Return If(ContainsKey("Data Source"), CStr(Me("Data Source")), "")
            End Get
            Set(ByVal value As String)
                Me("Data Source") = value
            End Set
        End Property

    End Class

    Public Class OleDbConnection

        Private ReadOnly p_ConnectionString As String
        Friend Book As IWorkbook

        Public Sub New(ByVal connectionString As String)
            p_ConnectionString = connectionString
        End Sub

        ''' <summary>
        ''' Reads the workbook into memory; the file is left free.
        ''' </summary>
        Public Sub Open()
            Dim csbSettings As New OleDbConnectionStringBuilder
            csbSettings.ConnectionString = p_ConnectionString
            Book = WorkbookFactory.Create(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(csbSettings.DataSource)))
        End Sub

        Public Sub Close()
            Book = Nothing
        End Sub

        ''' <summary>
        ''' HDR from "Extended Properties": True unless it says HDR=No.
        ''' </summary>
        Friend ReadOnly Property FirstRowHasNames As Boolean
            Get
                Dim csbSettings As New OleDbConnectionStringBuilder
                csbSettings.ConnectionString = p_ConnectionString
                If Not csbSettings.ContainsKey("Extended Properties") Then Return True
                For Each sSetting As String In CStr(csbSettings("Extended Properties")).Split(";"c)
                    Dim sPair As String() = sSetting.Split("="c)
                    If sPair.Length = 2 AndAlso sPair(0).Trim.ToUpper = "HDR" Then Return sPair(1).Trim.ToUpper <> "NO"
                Next
                Return True
            End Get
        End Property

    End Class

    Public Class OleDbCommand

        Public Property CommandText As String
        Public Property Connection As OleDbConnection

        Public Sub Dispose()
        End Sub

    End Class

    Public Class OleDbDataAdapter

        Private Shared ReadOnly rxSelect As New Regex("^\s*SELECT\s+(?<list>.+?)\s+FROM\s+\[(?<sheet>[^\]]*)\$(?<range>[^\]]*)\]\s*(WHERE\s+(?<where>.*?))?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Private Shared ReadOnly rxNotBlank As New Regex("^\s*\[(?<column>[^\]]+)\]\s*<>\s*''\s*$")
        Private Shared ReadOnly rxCondition As New Regex("^\s*(?<test>IsNull|IsEmpty)\s*\(\s*\[?(?<column>[^\]\)]+)\]?\s*\)\s*=\s*(?<value>True|False)\s*$", RegexOptions.IgnoreCase)

        Public Property SelectCommand As OleDbCommand

        ''' <summary>
        ''' Adds the query's rows to the table srcTable of dataSet, made with the query's columns
        ''' when it is not there. Returns the number of rows added.
        ''' </summary>
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Dim oConnection As OleDbConnection = SelectCommand.Connection
            Dim blnOpened As Boolean = oConnection.Book Is Nothing
            If blnOpened Then oConnection.Open()
            Try
                Dim dtResult As DataTable = RunQuery(oConnection, SelectCommand.CommandText)
                If Not dataSet.Tables.Contains(srcTable) Then
                    Dim dtNew As DataTable = dtResult.Clone
                    dtNew.TableName = srcTable
                    dataSet.Tables.Add(dtNew)
                End If
                Dim dtTarget As DataTable = dataSet.Tables(srcTable)
                For Each dcResult As DataColumn In dtResult.Columns
                    If Not dtTarget.Columns.Contains(dcResult.ColumnName) Then dtTarget.Columns.Add(dcResult.ColumnName, dcResult.DataType)
                Next
                For Each drResult As DataRow In dtResult.Rows
                    Dim drTarget As DataRow = dtTarget.NewRow
                    For Each dcResult As DataColumn In dtResult.Columns
                        drTarget(dcResult.ColumnName) = drResult(dcResult)
                    Next
                    dtTarget.Rows.Add(drTarget)
                Next
                Return dtResult.Rows.Count
            Finally
                If blnOpened Then oConnection.Close()
            End Try
        End Function

        Private Shared Function RunQuery(ByVal oConnection As OleDbConnection, ByVal sQuery As String) As DataTable
            Dim mQuery As Match = rxSelect.Match(sQuery)
            If Not mQuery.Success Then Throw New InvalidOperationException("The workbook reader does not take this query: " & sQuery)
            Dim dtSheet As DataTable = ReadRange(oConnection, mQuery.Groups("sheet").Value, mQuery.Groups("range").Value)

            ' WHERE: every condition must hold.
            If mQuery.Groups("where").Success Then
                For Each sCondition As String In Regex.Split(mQuery.Groups("where").Value, "\s+AND\s+", RegexOptions.IgnoreCase)
                    Dim mCondition As Match = rxCondition.Match(sCondition)
                    If Not mCondition.Success Then mCondition = rxNotBlank.Match(sCondition)
                    If Not mCondition.Success Then Throw New InvalidOperationException("The workbook reader does not take this condition: " & sCondition)
                    Dim dcTest As DataColumn = dtSheet.Columns(mCondition.Groups("column").Value.Trim)
                    If dcTest Is Nothing Then Throw New InvalidOperationException("No column " & mCondition.Groups("column").Value & " in " & mQuery.Groups("sheet").Value & ".")
                    Dim blnWanted As Boolean = String.Equals(mCondition.Groups("value").Value, "True", StringComparison.OrdinalIgnoreCase)
                    For Each drSheet As DataRow In dtSheet.Select()
                        ' Empty cells are already DBNull, so IsEmpty and IsNull agree; <> '' also leaves out blank text.
                        If Not mCondition.Groups("test").Success Then
                            If drSheet(dcTest) Is DBNull.Value OrElse CStr(drSheet(dcTest)) = "" Then dtSheet.Rows.Remove(drSheet)
                        ElseIf (drSheet(dcTest) Is DBNull.Value) <> blnWanted Then
                            dtSheet.Rows.Remove(drSheet)
                        End If
                    Next
                Next
            End If

            ' The select list: *, or columns and 'text' constants, each with an optional alias.
            Dim sList As String = mQuery.Groups("list").Value.Trim
            If sList = "*" Then Return dtSheet
            Dim dtResult As New DataTable
            Dim lstSources As New List(Of Object)
            For Each mItem As Match In Regex.Matches(sList, "\s*(?<expr>'(?:[^']|'')*'|\[[^\]]*\]|[^,\s]+)(?:\s+AS\s+\[?(?<alias>[^,\]\s]+)\]?)?\s*(,|$)", RegexOptions.IgnoreCase)
                Dim sExpr As String = mItem.Groups("expr").Value
                Dim sAlias As String = If(mItem.Groups("alias").Success, mItem.Groups("alias").Value, sExpr.Trim("["c, "]"c))
                If sExpr.StartsWith("'") Then
                    dtResult.Columns.Add(sAlias, GetType(String))
                    lstSources.Add(sExpr.Substring(1, sExpr.Length - 2).Replace("''", "'"))
                Else
                    Dim dcSource As DataColumn = dtSheet.Columns(sExpr.Trim("["c, "]"c))
                    If dcSource Is Nothing Then Throw New InvalidOperationException("No column " & sExpr & " in " & mQuery.Groups("sheet").Value & ".")
                    dtResult.Columns.Add(sAlias, dcSource.DataType)
                    lstSources.Add(dcSource)
                End If
            Next
            For Each drSheet As DataRow In dtSheet.Rows
                Dim drResult As DataRow = dtResult.NewRow
                For i As Integer = 0 To lstSources.Count - 1
                    drResult(i) = If(TypeOf lstSources(i) Is DataColumn, drSheet(DirectCast(lstSources(i), DataColumn)), lstSources(i))
                Next
                dtResult.Rows.Add(drResult)
            Next
            Return dtResult
        End Function

        ''' <summary>
        ''' The cells of sRange ("" for the used range, "A1:V100") of the sheet, typed as IMEX=1
        ''' reads them.
        ''' </summary>
        Private Shared Function ReadRange(ByVal oConnection As OleDbConnection, ByVal sSheet As String, ByVal sRange As String) As DataTable
            ' Sheet names match in any letter case, as in Excel.
            Dim oSheet As ISheet = Nothing
            For i As Integer = 0 To oConnection.Book.NumberOfSheets - 1
                If String.Equals(oConnection.Book.GetSheetName(i), sSheet, StringComparison.OrdinalIgnoreCase) Then oSheet = oConnection.Book.GetSheetAt(i)
            Next
            If oSheet Is Nothing Then Throw New InvalidOperationException("The workbook has no sheet '" & sSheet & "$'.")

            Dim iFirstRow, iFirstColumn, iLastRow, iLastColumn As Integer
            Dim iUsedFirstColumn As Integer = Integer.MaxValue
            Dim iUsedLastColumn As Integer = -1
            For Each oRow As IRow In oSheet
                If oRow.FirstCellNum >= 0 Then
                    iUsedFirstColumn = Math.Min(iUsedFirstColumn, CInt(oRow.FirstCellNum))
                    iUsedLastColumn = Math.Max(iUsedLastColumn, oRow.LastCellNum - 1)
                End If
            Next
            If sRange = "" Then
                iFirstRow = oSheet.FirstRowNum
                iLastRow = If(oSheet.PhysicalNumberOfRows = 0, iFirstRow - 1, oSheet.LastRowNum)
                iFirstColumn = If(iUsedLastColumn < 0, 0, iUsedFirstColumn)
                iLastColumn = iUsedLastColumn
            Else
                Dim sCorners As String() = sRange.Split(":"c)
                Dim iFirst As Integer() = CellOf(sCorners(0))
                Dim iLast As Integer() = CellOf(sCorners(sCorners.Length - 1))
                iFirstRow = iFirst(0)
                iFirstColumn = iFirst(1)
                iLastRow = Math.Min(iLast(0), oSheet.LastRowNum)
                iLastColumn = iLast(1)
            End If

            Dim blnNames As Boolean = oConnection.FirstRowHasNames
            Dim iDataRow As Integer = If(blnNames, iFirstRow + 1, iFirstRow)
            Dim oFormatter As New DataFormatter
            Dim oEvaluator As IFormulaEvaluator = oConnection.Book.GetCreationHelper.CreateFormulaEvaluator
            Dim dtSheet As New DataTable
            Dim lstValues As New List(Of Object())

            For iColumn As Integer = iFirstColumn To iLastColumn
                ' The column's cells, then the one type that fits them all.
                Dim oValues As New List(Of Object)
                Dim oTexts As New List(Of Object)
                Dim tColumn As Type = Nothing
                Dim blnMixed As Boolean = False
                For iRow As Integer = iDataRow To iLastRow
                    Dim oCell As ICell = CellAt(oSheet, iRow, iColumn)
                    Dim oValue As Object = CellValue(oCell, oEvaluator)
                    oValues.Add(oValue)
                    oTexts.Add(If(oValue Is DBNull.Value, DBNull.Value, CObj(oFormatter.FormatCellValue(oCell, oEvaluator))))
                    If oValue IsNot DBNull.Value Then
                        If tColumn Is Nothing Then
                            tColumn = oValue.GetType
                        ElseIf tColumn IsNot oValue.GetType Then
                            blnMixed = True
                        End If
                    End If
                Next
                If tColumn Is Nothing Or blnMixed Then tColumn = GetType(String)
                If tColumn Is GetType(String) Then oValues = oTexts

                Dim sName As String = "F" & (iColumn - iFirstColumn + 1)
                If blnNames Then
                    Dim sHeading As String = oFormatter.FormatCellValue(CellAt(oSheet, iFirstRow, iColumn), oEvaluator).Trim
                    If sHeading <> "" And Not dtSheet.Columns.Contains(sHeading) Then sName = sHeading
                End If
                dtSheet.Columns.Add(sName, tColumn)
                lstValues.Add(oValues.ToArray)
            Next

            For iRow As Integer = 0 To iLastRow - iDataRow
                Dim drSheet As DataRow = dtSheet.NewRow
                For iColumn As Integer = 0 To lstValues.Count - 1
                    drSheet(iColumn) = lstValues(iColumn)(iRow)
                Next
                dtSheet.Rows.Add(drSheet)
            Next
            Return dtSheet
        End Function

        Private Shared Function CellAt(ByVal oSheet As ISheet, ByVal iRow As Integer, ByVal iColumn As Integer) As ICell
            Dim oRow As IRow = oSheet.GetRow(iRow)
            If oRow Is Nothing Then Return Nothing
            Return oRow.GetCell(iColumn)
        End Function

        ''' <summary>
        ''' A cell's value: Double, DateTime (numbers in a date format), Boolean, String, or DBNull
        ''' for an empty cell; a formula gives its result.
        ''' </summary>
        Private Shared Function CellValue(ByVal oCell As ICell, ByVal oEvaluator As IFormulaEvaluator) As Object
            If oCell Is Nothing Then Return DBNull.Value
            Dim oResult As CellValue = oEvaluator.Evaluate(oCell)
            If oResult Is Nothing Then Return DBNull.Value
            Select Case oResult.CellType
                Case CellType.Numeric
                    If DateUtil.IsCellDateFormatted(oCell) Then Return DateUtil.GetJavaDate(oResult.NumberValue)
                    Return oResult.NumberValue
                Case CellType.Boolean
                    Return oResult.BooleanValue
                Case CellType.String
                    Return If(oResult.StringValue = "", CObj(DBNull.Value), oResult.StringValue)
                Case Else
                    Return DBNull.Value
            End Select
        End Function

        ''' <summary>
        ''' "AB12" as {row, column}, both from 0.
        ''' </summary>
        Private Shared Function CellOf(ByVal sCell As String) As Integer()
            Dim oAddress As New NPOI.SS.Util.CellReference(sCell.Trim)
            Return New Integer() {oAddress.Row, oAddress.Col}
        End Function

    End Class

End Namespace

Namespace FinDefTax

    Public Class OleDbConnectionStringBuilder
        Inherits FinDefTax.OleDb.OleDbConnectionStringBuilder
    End Class

    Public Class OleDbConnection
        Inherits FinDefTax.OleDb.OleDbConnection

        Public Sub New(ByVal connectionString As String)
            MyBase.New(connectionString)
        End Sub
    End Class

    Public Class OleDbCommand
        Inherits FinDefTax.OleDb.OleDbCommand
    End Class

    Public Class OleDbDataAdapter
        Inherits FinDefTax.OleDb.OleDbDataAdapter
    End Class

End Namespace
