Imports System.IO
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Imports Xunit

''' <summary>
''' One copy of the base database for the Excel tools: the patch's asset-register tables and columns
''' (010 gf_CreateNewTable, gf_CreateNewColumn) and the patch's procedure scripts the tools call, run as
''' 010 runs them (the _Create script when the procedure is missing, then the script). The program's
''' globals are those of ADMIN with a company open in 2026, period 1; workbooks go to a folder of their own.
''' </summary>
Public Class ExcelDatabase
    Implements IDisposable

    ''' <summary>
    ''' The single copy of the base database that every Excel test uses through the collection
    ''' fixture.
    ''' </summary>
    Public ReadOnly Database As New BaseDatabase
    Public ReadOnly CompanyID As String
    ''' <summary>
    ''' A folder unique to this fixture. Dispose deletes it together with every workbook written
    ''' into it.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath, "ExcelTools.Tests." & Guid.NewGuid.ToString("N"))

    ''' <summary>
    ''' Name prefixes of the patch's procedure scripts to run. For example,
    ''' "Finproc_Trx_AR_TBImport" runs, as does any script that starts with "Finproc_M_".
    ''' </summary>
    Private Shared ReadOnly sProcedures() As String = {"Finproc_M_", "Finproc_Trx_AR_COAMapping", "Finproc_Trx_AR_TBImport", _
        "Finproc_Trx_AR_FormatExcel", "Finproc_Trx_AR_Entry_", "Finproc_Trx_AR_CAEntry_", "Movement_AR_ARCA", "Movement_AR_TBImport"}

    ''' <summary>
    ''' The order matters: the patch module is initialised, then given the program's connection
    ''' string, and only then are its table, column and procedure steps run, before the company and
    ''' globals are set up.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Folder)
        ' Reached by name through reflection, so renaming the module or method fails here at run
        ' time.
        GetType(DatabasePatch.clsConnection).Assembly.GetType("DatabasePatch.globalModule").GetMethod("gf_ApplicationMain").Invoke(Nothing, Nothing)
        ' Copied after gf_ApplicationMain, so the patch's steps use the program's database
        ' connection whatever that call set.
        DatabasePatch.clsConnection.strConnection = FinDefTax.clsConnection.strConnection
        ' M_SystemNetwork is created before the patch's table and column steps run.
        Database.Query("CREATE TABLE M_SystemNetwork (LogInKey nvarchar(100) NULL, LoginId int NULL, CompanyID int NULL)")
        Dim frmPatch As New DatabasePatch.Fin_DeferTaxPatch
        ' The messages collected while frmPatch runs become the failure text. They must be empty
        ' by the end of the constructor.
        Dim mwPatch As New MessageWatch(frmPatch)
        mwPatch.Run(Sub()
                        Dim tblSteps As New DatabasePatch.clsFinDeferTaxPatch_Table
                        Assert.True(tblSteps.gf_CreateNewTable(frmPatch))
                        Assert.True(tblSteps.gf_CreateNewColumn(frmPatch))
                    End Sub)
        ' The table steps have already passed, so their messages are dropped. This way the check
        ' at the end judges only the procedure scripts.
        mwPatch.Messages.Clear()
        ' Drops pooled connections, so the procedure scripts run on new connections rather than
        ' ones left by the table steps.
        Data.SqlClient.SqlConnection.ClearAllPools()
        mwPatch.Run(Sub()
                        Dim dicScripts As New Dictionary(Of String, String)
                        Dim rm As New Resources.ResourceManager("DatabasePatch.Resources", GetType(DatabasePatch.clsConnection).Assembly)
                        ' The invariant-culture set of DatabasePatch.Resources. Only string
                        ' resources are kept, keyed by resource name.
                        For Each de As DictionaryEntry In rm.GetResourceSet(Globalization.CultureInfo.InvariantCulture, True, True)
                            If TypeOf de.Value Is String Then dicScripts(CStr(de.Key)) = CStr(de.Value)
                        Next
                        ' The scripts run in name order. _Create scripts are left out here because
                        ' they only run as the companion of the script of the same name.
                        For Each sName As String In dicScripts.Keys.Where(Function(s) sProcedures.Any(Function(p) s.StartsWith(p)) AndAlso Not s.EndsWith("_Create")).OrderBy(Function(s) s)
                            Dim blnExists As Boolean = DatabasePatch.clsExtended.CheckIsNewStoredProcExits(sName)
                            ' A missing procedure with a _Create script is created first and then
                            ' altered by its script. A missing one without a _Create script is
                            ' skipped. An existing one only runs its script.
                            If Not blnExists AndAlso dicScripts.ContainsKey(sName & "_Create") Then
                                Assert.True(DatabasePatch.clsConnection.gf_ExecuteSQL(dicScripts(sName & "_Create")), sName & "_Create: " & String.Join(" | ", mwPatch.Messages))
                                blnExists = True
                            End If
                            If blnExists Then Assert.True(DatabasePatch.clsConnection.gf_ExecuteSQL(dicScripts(sName)), sName & ": " & String.Join(" | ", mwPatch.Messages))
                        Next
                    End Sub)
        Assert.True(mwPatch.Messages.Count = 0, String.Join(" | ", mwPatch.Messages))
        frmPatch.Dispose()

        ' The error resources and the error and report globals are set before any screen opens.
        FinDefTax.clsError.resourcesError.InitializeResources()
        BaseDatabase.ProgramGlobal("gclsError") = New FinDefTax.clsError
        BaseDatabase.ProgramGlobal("gclsReport") = New FMergerReport.clsReportView
        Database.Query("INSERT INTO M_CompanyProfile (CompanyNo, CompanyName, CurrentYear) VALUES ('EXCEL', 'Excel Co', '2026')")
        CompanyID = CStr(Database.Query("SELECT CompanyID FROM M_CompanyProfile WHERE CompanyNo = 'EXCEL'").Rows(0)(0))
        Database.Query("INSERT INTO M_Year (CompanyID, FiscalYear, StartDate, EndDate) VALUES (" & CompanyID & ", '2026', '2026-01-01', '2026-12-31')")
        For intMonth As Integer = 1 To 12
            Dim dtStart As New Date(2026, intMonth, 1)
            ' The quarter is (month - 1) \ 3 + 1, so month 5 gives 2. The end date is the next
            ' month's first day minus one, so month 2 ends on 2026-02-28.
            Database.Query(String.Format("INSERT INTO M_Period (CompanyID, FiscalYear, FiscalMonth, Quater, StartDate, EndDate) VALUES ({0}, '2026', '{1}', '{2}', '{3:yyyy-MM-dd}', '{4:yyyy-MM-dd}')",
                                         CompanyID, intMonth, (intMonth - 1) \ 3 + 1, dtStart, dtStart.AddMonths(1).AddDays(-1)))
        Next
        ' The company's AR profile: the business source, location and department rows take when their cells are blank.
        Database.Query("INSERT INTO M_AR_BizSource (CompanyID, Code, Description, IsSystem) VALUES (" & CompanyID & ", 'HQ', 'Head office', 0)")
        Database.Query("INSERT INTO M_AR_Location (CompanyID, Code, Description) VALUES (" & CompanyID & ", 'KL', 'Kuala Lumpur')")
        Database.Query("INSERT INTO M_AR_Department (CompanyID, Code, Description) VALUES (" & CompanyID & ", 'FIN', 'Finance')")
        ' Not filtered by company: each MAX takes the highest key in the whole table.
        Database.Query("INSERT INTO M_AR_Profile (CompanyID, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, ClaimIADispose) " & _
                       "SELECT " & CompanyID & ", MAX(B.Fin_AR_BizSource_Code), MAX(L.Fin_AR_Location_Code), MAX(D.Fin_AR_Department_Code), 0 FROM M_AR_BizSource B, M_AR_Location L, M_AR_Department D")
        ' The program globals of ADMIN (login and group 2) with the EXCEL company open in 2026,
        ' with monthly periods.
        BaseDatabase.ProgramGlobal("gCompanyID") = CompanyID
        BaseDatabase.ProgramGlobal("gCompanyName") = "Excel Co"
        BaseDatabase.ProgramGlobal("gCurrentYear") = "2026"
        BaseDatabase.ProgramGlobal("gTransactionYearType") = "MONTH"
        BaseDatabase.ProgramGlobal("gLoginId") = "2"
        BaseDatabase.ProgramGlobal("gGroupId") = "2"
        BaseDatabase.ProgramGlobal("gLoginName") = "Administrator"
        FinDefTax.clsData.UserGroupId = 2
    End Sub

    ''' <summary>A workbook of one sheet: the first row the headings, then the rows (Nothing leaves a cell blank).</summary>
    Public Function Workbook(ByVal sFileName As String, ByVal sSheet As String, ByVal sHeadings() As String, ParamArray objRows()() As Object) As String
        Dim sPath As String = Path.Combine(Folder, sFileName)
        Dim wb As New XSSFWorkbook
        Dim ws As ISheet = wb.CreateSheet(sSheet)
        Dim rowHeading As IRow = ws.CreateRow(0)
        For intCol As Integer = 0 To sHeadings.Length - 1
            rowHeading.CreateCell(intCol).SetCellValue(sHeadings(intCol))
        Next
        For intRow As Integer = 0 To objRows.Length - 1
            Dim rowData As IRow = ws.CreateRow(intRow + 1)
            For intCol As Integer = 0 To objRows(intRow).Length - 1
                Dim objValue As Object = objRows(intRow)(intCol)
                If TypeOf objValue Is String Then
                    rowData.CreateCell(intCol).SetCellValue(CStr(objValue))
                ElseIf objValue IsNot Nothing Then
                    rowData.CreateCell(intCol).SetCellValue(CDbl(objValue))
                End If
            Next
        Next
        Using fs As New FileStream(sPath, FileMode.Create)
            wb.Write(fs)
        End Using
        Return sPath
    End Function

    ''' <summary>The cells of a sheet of a saved workbook as text, row by row; Nothing when there is no such sheet.</summary>
    Public Shared Function Sheet(ByVal sPath As String, ByVal sSheet As String) As List(Of String())
        Dim wb As IWorkbook
        Using fs As New FileStream(sPath, FileMode.Open, FileAccess.Read)
            ' WorkbookFactory accepts both .xlsx and .xls, so the .xls files the screens export
            ' can be read here as well.
            wb = WorkbookFactory.Create(fs)
        End Using
        Dim ws As ISheet = wb.GetSheet(sSheet)
        If ws Is Nothing Then Return Nothing
        Dim lstRows As New List(Of String())
        Dim fmt As New DataFormatter
        For intRow As Integer = 0 To ws.LastRowNum
            Dim rowData As IRow = ws.GetRow(intRow)
            If rowData Is Nothing Then
                ' An empty array stands for a missing row, so a list index still equals the
                ' sheet's zero-based row number.
                lstRows.Add(New String() {})
            Else
                ' LastCellNum is -1 for a row with no cells, so Math.Max makes it 0. Blank cells
                ' give "", formula cells give their formula text, and other cells give their
                ' display text, such as "1,500.50" (the tests strip the comma).
                lstRows.Add(Enumerable.Range(0, Math.Max(0, CInt(rowData.LastCellNum))).Select(Function(c) If(rowData.GetCell(c) Is Nothing, "", If(rowData.GetCell(c).CellType = CellType.Formula, rowData.GetCell(c).CellFormula, fmt.FormatCellValue(rowData.GetCell(c))))).ToArray)
            End If
        Next
        Return lstRows
    End Function

    ''' <summary>
    ''' An IOException while deleting the folder is swallowed, so a file still held open does not
    ''' fail the run's teardown.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Database.Dispose()
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub
End Class

''' <summary>
''' Every class marked Collection("Excel") gets this one ExcelDatabase, built once for all of them.
''' </summary>
<CollectionDefinition("Excel")>
Public Class ExcelCollection
    Implements ICollectionFixture(Of ExcelDatabase)
End Class
