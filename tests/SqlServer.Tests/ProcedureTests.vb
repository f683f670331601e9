Imports System.IO

''' <summary>Stored procedures kept in the database and run by the stand-in, attach/detach, bulk copy.
''' The procedures here are the tests' own; they follow the call sites of the program.</summary>
Public Class ProcedureTests
    Implements IClassFixture(Of ProcedureTests.Db)

    ''' <summary>
    ''' xUnit builds this fixture once for the class and hands it to each test. The tables, rows and
    ''' procedures below are therefore shared, and a test adding rows or objects must not disturb
    ''' the others' counts.
    ''' </summary>
    Public Class Db
        Inherits TestDatabase
        Public Sub New()
            MyBase.New("StandInProcedures")
            clsConnection.gf_ExecuteSQL("CREATE TABLE Trx_Depn (CompanyID int NOT NULL, FiscalYear nvarchar(20) NOT NULL, Fin_AR_Item_Code int NOT NULL, " &
                "Kind nvarchar(10) NOT NULL, Amount decimal(18, 2) NOT NULL)")
            ' Company 1 holds item 17 with an addition of 1000 in 2023, plus an addition of 250.50
            ' and a disposal of 100 in 2024. It also holds item 42 with 30 in 2024. The company 2
            ' row of 999 checks the company filter.
            clsConnection.gf_ExecuteSQL("INSERT INTO Trx_Depn VALUES (1, '2023', 17, 'ADD', 1000) INSERT INTO Trx_Depn VALUES (1, '2024', 17, 'ADD', 250.50) " &
                "INSERT INTO Trx_Depn VALUES (1, '2024', 17, 'DISP', 100) INSERT INTO Trx_Depn VALUES (1, '2024', 42, 'ADD', 30) INSERT INTO Trx_Depn VALUES (2, '2024', 17, 'ADD', 999)")
            ' The UNIQUE on Code is what the duplicate test trips. Company is not part of it, so a
            ' code is unique across all companies.
            clsConnection.gf_ExecuteSQL("CREATE TABLE M_Item (Fin_AR_Item_Code int IDENTITY(1,1) NOT NULL PRIMARY KEY, CompanyID int NOT NULL, Code nvarchar(20) NOT NULL UNIQUE)")
            ' Brought forward nets additions against every other kind for years before @sYear,
            ' compared as integers. Addition and disposal cover @sYear only, and @nAdj is their
            ' net. For 2024, item 17, company 1: 1000 + 250.50 - 100 = 1150.50.
            clsConnection.gf_ExecuteSQL(
"CREATE PROCEDURE Movement_Test_ComputationDepreciation_Select
    @sYear nvarchar(20), @sPeriod nvarchar(20), @sCompanyID nvarchar(20), @Fin_AR_Item_Code int, @sDataType nvarchar(20), @sCodeType nvarchar(20),
    @nHistoricalAdjustment decimal(18, 2) OUTPUT, @nBroughtForward decimal(18, 2) OUTPUT, @nAddition decimal(18, 2) OUTPUT, @nHP decimal(18, 2) OUTPUT,
    @nTransfer decimal(18, 2) OUTPUT, @nDisposal decimal(18, 2) OUTPUT, @nAdj decimal(18, 2) OUTPUT
AS
SET NOCOUNT ON
SELECT @nBroughtForward = ISNULL(SUM(CASE WHEN Kind = 'ADD' THEN Amount ELSE -Amount END), 0) FROM Trx_Depn WITH (NOLOCK)
 WHERE CompanyID = @sCompanyID AND Fin_AR_Item_Code = @Fin_AR_Item_Code AND CAST(FiscalYear AS int) < CAST(@sYear AS int)
SELECT @nAddition = ISNULL(SUM(Amount), 0) FROM Trx_Depn WITH (NOLOCK) WHERE CompanyID = @sCompanyID AND Fin_AR_Item_Code = @Fin_AR_Item_Code AND FiscalYear = @sYear AND Kind = 'ADD'
SELECT @nDisposal = ISNULL(SUM(Amount), 0) FROM Trx_Depn WITH (NOLOCK) WHERE CompanyID = @sCompanyID AND Fin_AR_Item_Code = @Fin_AR_Item_Code AND FiscalYear = @sYear AND Kind = 'DISP'
SET @nHistoricalAdjustment = 0
SET @nHP = 0
SET @nTransfer = 0
SET @nAdj = @nBroughtForward + @nAddition - @nDisposal")
            ' A trailing comma is appended so the loop cuts one code before each comma until the
            ' list is empty. The cursor totals the listed codes' ADD amounts for the company,
            ' skipping any of 1000 or more. The skip fetches before CONTINUE, since otherwise
            ' @@FETCH_STATUS and @Amount never change and the loop would not end. Totals above 100
            ' are LARGE.
            clsConnection.gf_ExecuteSQL(
"CREATE PROCEDURE Finproc_Test_SumItems @CompanyID int, @Fin_AR_Item_Code nvarchar(4000)
AS
BEGIN
    DECLARE @Items TABLE (Code int)
    DECLARE @List nvarchar(4000), @Pos int, @Code int, @Total decimal(18, 2), @Amount decimal(18, 2), @Label nvarchar(20)
    SET @List = @Fin_AR_Item_Code + ','
    WHILE LEN(@List) > 0
    BEGIN
        SET @Pos = CHARINDEX(',', @List)
        INSERT INTO @Items (Code) VALUES (CAST(LTRIM(RTRIM(SUBSTRING(@List, 1, @Pos - 1))) AS int))
        SET @List = SUBSTRING(@List, @Pos + 1, 4000)
    END
    SET @Total = 0
    DECLARE curItems CURSOR FOR SELECT D.Amount FROM Trx_Depn D INNER JOIN @Items I ON I.Code = D.Fin_AR_Item_Code WHERE D.CompanyID = @CompanyID AND D.Kind = 'ADD'
    OPEN curItems
    FETCH NEXT FROM curItems INTO @Amount
    WHILE @@FETCH_STATUS = 0
    BEGIN
        IF @Amount >= 1000
        BEGIN
            FETCH NEXT FROM curItems INTO @Amount
            CONTINUE
        END
        SET @Total = @Total + @Amount
        FETCH NEXT FROM curItems INTO @Amount
    END
    CLOSE curItems
    DEALLOCATE curItems
    IF @Total > 100 SET @Label = 'LARGE' ELSE SET @Label = 'SMALL'
    SELECT (SELECT COUNT(*) FROM @Items) AS ItemCount, @Total AS Total, @Label AS Label
END")
            ' Fails with severity 16 when the company has no row for the year, filling %s and %d
            ' from the company and year, and returns -1. Otherwise it returns 0.
            clsConnection.gf_ExecuteSQL(
"CREATE PROCEDURE Finproc_Test_CheckYear @CompanyID nvarchar(20), @FiscalYear int
AS
IF NOT EXISTS (SELECT 1 FROM Trx_Depn WHERE CompanyID = @CompanyID AND FiscalYear = @FiscalYear)
BEGIN
    RAISERROR ('Company %s has no fiscal year %d.', 16, 1, @CompanyID, @FiscalYear)
    RETURN -1
END
RETURN 0")
            ' The code is upper-cased through a temporary table before the insert, so codes
            ' differing only in case collide on the UNIQUE key. The CATCH turns that failure into
            ' its error number in @iError instead of raising it. @Fin_AR_Item_Code gets the new
            ' identity only on success.
            clsConnection.gf_ExecuteSQL(
"CREATE PROCEDURE Finproc_Test_ItemInsert @CompanyID int, @Code nvarchar(20), @Fin_AR_Item_Code int = NULL OUTPUT, @iError int = 0 OUTPUT
AS
BEGIN TRY
    CREATE TABLE #Staged (CompanyID int, Code nvarchar(20))
    INSERT INTO #Staged VALUES (@CompanyID, UPPER(@Code))
    INSERT INTO M_Item (CompanyID, Code) SELECT CompanyID, Code FROM #Staged
    SET @Fin_AR_Item_Code = SCOPE_IDENTITY()
    DROP TABLE #Staged
END TRY
BEGIN CATCH
    SET @iError = ERROR_NUMBER()
END CATCH")
        End Sub
    End Class

    ''' <summary>
    ''' Each test first points both connection layers back at this class's database, since
    ''' AttachTests moves clsConnection to other databases.
    ''' </summary>
    Public Sub New(ByVal fixture As Db)
        fixture.Use()
    End Sub

    <Fact>
    Public Sub A_procedure_returns_its_output_parameters_as_the_depreciation_screen_calls_it()
        Dim sqlCurrentYear As New SqlParameter("@sYear", SqlDbType.NVarChar, 20) With {.Value = "2024"}
        Dim sqlFiscalPeroid As New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20) With {.Value = "12"}
        Dim sqlCompanyId As New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20) With {.Value = "1"}
        Dim sqlFinARItemCode As New SqlParameter("@Fin_AR_Item_Code", SqlDbType.Int) With {.Value = 17}
        Dim sqlTypeMode As New SqlParameter("@sDataType", SqlDbType.NVarChar, 20) With {.Value = "QUALIFYING"}
        Dim sqlCodeType As New SqlParameter("@sCodeType", SqlDbType.NVarChar, 20) With {.Value = "CSR"}
        ' Seven outputs in the procedure's order: outs(1) is brought forward, outs(2) addition,
        ' outs(5) disposal and outs(6) the net.
        Dim outs = {"@nHistoricalAdjustment", "@nBroughtForward", "@nAddition", "@nHP", "@nTransfer", "@nDisposal", "@nAdj"}.
            Select(Function(n) New SqlParameter(n, SqlDbType.Decimal) With {.Direction = ParameterDirection.Output, .Precision = 22, .Scale = 7}).ToArray()
        Dim all = New SqlParameter() {sqlCurrentYear, sqlFiscalPeroid, sqlCompanyId, sqlFinARItemCode, sqlTypeMode, sqlCodeType}.Concat(outs).ToArray()
        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, "Movement_Test_ComputationDepreciation_Select", all)
        Assert.Equal(1000D, CDec(outs(1).Value))
        Assert.Equal(250.5D, CDec(outs(2).Value))
        Assert.Equal(100D, CDec(outs(5).Value))
        Assert.Equal(1150.5D, CDec(outs(6).Value))
    End Sub

    <Fact>
    Public Sub If_while_and_a_cursor_run_over_a_comma_list_of_codes()
        ' Code 0 matches no row but still counts as a listed item.
        Dim ds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, "Finproc_Test_SumItems",
            New SqlParameter("@CompanyID", SqlDbType.Int) With {.Value = 1}, New SqlParameter("@Fin_AR_Item_Code", SqlDbType.NVarChar, 4000) With {.Value = "0,17,42"})
        Dim row = ds.Tables(0).Rows(0)
        Assert.Equal(3, CInt(row("ItemCount")))
        ' Of 1000, 250.50 and 30, the 1000 is skipped. That gives 280.50, which is over 100 and so
        ' LARGE.
        Assert.Equal(280.5D, CDec(row("Total")))
        Assert.Equal("LARGE", row("Label"))
    End Sub

    <Fact>
    Public Sub An_error_raised_in_a_procedure_reaches_the_caller()
        Dim ex = Assert.Throws(Of SqlException)(Sub() clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, "Finproc_Test_CheckYear",
            New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20) With {.Value = "1"}, New SqlParameter("@FiscalYear", SqlDbType.Int) With {.Value = 1999}))
        ' 50000 is the number SQL Server gives an error raised with message text, and the message
        ' arrives with %s and %d filled in.
        Assert.Equal(50000, ex.Number)
        Assert.Equal("Company 1 has no fiscal year 1999.", ex.Errors(0).Message)
    End Sub

    <Fact>
    Public Sub A_value_beyond_a_variables_precision_is_an_overflow_error()
        ' numeric(22, 7) leaves 15 digits before the point. 207000.5 doubled is 414001 and fits.
        ' 900000000000000 has 15 digits but doubled needs 16, so the sum fails with arithmetic
        ' overflow, error 8115.
        clsConnection.gf_ExecuteSQL("CREATE PROCEDURE Finproc_Test_Overflow @nAmount numeric(22, 7) AS DECLARE @nTotal numeric(22, 7) SET @nTotal = @nAmount + @nAmount SELECT @nTotal AS Total")
        Dim prm = Function(v As Decimal) New SqlParameter("@nAmount", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7, .Value = v}
        Assert.Equal(414001D, CDec(clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, "Finproc_Test_Overflow", prm(207000.5D)).Tables(0).Rows(0)("Total")))
        Dim ex = Assert.Throws(Of SqlException)(Sub() clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, "Finproc_Test_Overflow", prm(900000000000000D)))
        Assert.Equal(8115, ex.Number)
    End Sub

    <Fact>
    Public Sub Try_catch_turns_a_duplicate_into_an_error_number()
        ' Both outputs go without a value. On success the procedure never sets @iError, so it
        ' comes back as DBNull.
        Dim code As New SqlParameter("@Fin_AR_Item_Code", SqlDbType.Int) With {.Direction = ParameterDirection.Output}
        Dim err As New SqlParameter("@iError", SqlDbType.Int) With {.Direction = ParameterDirection.Output}
        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, "Finproc_Test_ItemInsert",
            New SqlParameter("@CompanyID", SqlDbType.Int) With {.Value = 1}, New SqlParameter("@Code", SqlDbType.NVarChar, 20) With {.Value = "dup"}, code, err)
        Assert.True(IsDBNull(err.Value))
        Assert.True(CInt(code.Value) > 0)
        ' "DUP" upper-cases to the "DUP" already stored from "dup", so the insert hits the UNIQUE
        ' key. The catch then reports 2627, the duplicate-key error, rather than throwing.
        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, "Finproc_Test_ItemInsert",
            New SqlParameter("@CompanyID", SqlDbType.Int) With {.Value = 1}, New SqlParameter("@Code", SqlDbType.NVarChar, 20) With {.Value = "DUP"}, code, err)
        Assert.Equal(2627, CInt(err.Value))
    End Sub

    <Fact>
    Public Sub A_transaction_over_several_procedure_calls_rolls_back_whole()
        ' Company 7 is used only here, so rows from other tests do not enter the counts.
        FinDefTax.clsConnection.gf_BeginTrans()
        For Each c In {"T1", "T2"}
            Dim n = FinDefTax.clsConnection.gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, "Finproc_Test_ItemInsert",
                New SqlParameter("@CompanyID", SqlDbType.Int) With {.Value = 7}, New SqlParameter("@Code", SqlDbType.NVarChar, 20) With {.Value = c})
            Assert.True(n > 0)
        Next
        ' Before the rollback the two inserts are visible, and afterwards neither remains, so both
        ' procedure calls ran inside the one transaction.
        Assert.Equal(2, CInt(FinDefTax.clsConnection.gf_ExecuteDataset("SELECT COUNT(*) AS N FROM M_Item WHERE CompanyID = 7").Tables(0).Rows(0)("N")))
        FinDefTax.clsConnection.gf_RollbackTrans()
        Assert.Equal(0, CInt(FinDefTax.clsConnection.gf_ExecuteDataset("SELECT COUNT(*) AS N FROM M_Item WITH (NOLOCK) WHERE CompanyID = 7").Tables(0).Rows(0)("N")))
    End Sub

    <Fact>
    Public Sub Exec_in_a_batch_passes_named_parameters_and_gets_the_return_value()
        ' Named parameters are given out of declared order, and EXEC @rc catches the return value.
        ' The second EXEC passes its parameters by position with @code OUTPUT. Company 2 has a
        ' 2024 row, so the check returns 0.
        Dim t = clsConnection.gf_ExecuteDataset("DECLARE @rc int, @code int EXEC @rc = Finproc_Test_CheckYear @FiscalYear = 2024, @CompanyID = '2' " &
                                                "EXEC Finproc_Test_ItemInsert 3, 'EXEC1', @code OUTPUT SELECT @rc AS RC, @code AS Code, (SELECT Code FROM M_Item WHERE Fin_AR_Item_Code = @code) AS ItemCode").Tables(0)
        Assert.Equal(0, CInt(t.Rows(0)("RC")))
        Assert.Equal("EXEC1", t.Rows(0)("ItemCode"))
    End Sub

    <Fact>
    Public Sub Bulk_copy_fills_a_restore_table_by_position()
        ' The restore table declares two columns through these alias types, so the bulk copy below
        ' writes into them.
        clsConnection.gf_ExecuteSQL("CREATE TYPE Fin_Code_Int FROM int NOT NULL")
        clsConnection.gf_ExecuteSQL("CREATE TYPE Fin_Value FROM decimal(18, 2) NULL")
        clsConnection.gf_ExecuteSQL("CREATE TABLE Trx_Depn_Restore (CompanyID Fin_Code_Int NOT NULL, FiscalYear nvarchar(20) NOT NULL, Amount Fin_Value, IsSystem bit, DateOfPurchase datetime)")
        Dim dt As New DataTable
        ' Source column names a to e share nothing with the table's; with no column mappings,
        ' SqlBulkCopy matches columns by position.
        dt.Columns.Add("a", GetType(Integer)) : dt.Columns.Add("b", GetType(String)) : dt.Columns.Add("c", GetType(Decimal))
        dt.Columns.Add("d", GetType(Boolean)) : dt.Columns.Add("e", GetType(DateTime))
        dt.Rows.Add(1, "2024", 12.34D, True, New DateTime(2024, 3, 1))
        ' The second row leaves the nullable Amount and DateOfPurchase empty.
        dt.Rows.Add(1, "2025", DBNull.Value, False, DBNull.Value)
        Using cn As New SqlConnection(clsConnection.strConnection)
            cn.Open()
            Using bulkCopy As New SqlBulkCopy(cn)
                bulkCopy.DestinationTableName = "Trx_Depn_Restore"
                bulkCopy.WriteToServer(dt)
            End Using
        End Using
        ' Ordered by year, so row 0 is the 2024 row with the amount and date.
        Dim t = clsConnection.gf_ExecuteDataset("SELECT * FROM Trx_Depn_Restore ORDER BY FiscalYear").Tables(0)
        Assert.Equal(2, t.Rows.Count)
        Assert.Equal(12.34D, CDec(t.Rows(0)("Amount")))
        Assert.Equal(New DateTime(2024, 3, 1), t.Rows(0)("DateOfPurchase"))
        Assert.True(IsDBNull(t.Rows(1)("Amount")))
    End Sub

    <Fact>
    Public Sub Shrinking_the_database_at_start_is_accepted()
        ' The procedure shrinks this class's database by name. Afterwards the fixture's five
        ' Trx_Depn rows must still be there.
        clsConnection.gf_ExecuteSQL("CREATE PROCEDURE Finproc_ShrinkDBSize AS DBCC SHRINKDATABASE (StandInProcedures)")
        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, "Finproc_ShrinkDBSize")
        Assert.Equal(5, CInt(clsConnection.gf_ExecuteDataset("SELECT COUNT(*) AS N FROM Trx_Depn").Tables(0).Rows(0)("N")))
    End Sub
End Class

''' <summary>The network upgrade attaches the database file (a T-SQL script); detach writes it back.</summary>
Public Class AttachTests

    ''' <summary>
    ''' Works on master first, so a database left by an earlier run can be dropped before the file
    ''' is attached.
    ''' </summary>
    <Fact>
    Public Sub Detach_then_attach_brings_the_same_rows_and_procedures_back()
        Dim master = TestDatabase.Master
        clsConnection.strConnection = master
        Dim name = "StandInAttach"
        If clsConnection.gf_ExecuteDataset("SELECT COUNT(*) AS N FROM sysdatabases WHERE name = '" & name & "'").Tables(0).Rows(0)("N") > 0 Then
            clsConnection.gf_ExecuteSQL("DROP DATABASE [" & name & "]")
        End If
        Dim file = Path.Combine(Path.GetTempPath(), "StandInAttach.mdf")
        ' The .mdf file is written as a T-SQL script with GO between batches. Seq values 5 and 6
        ' are inserted explicitly under IDENTITY_INSERT, so the next generated Seq is 7.
        System.IO.File.WriteAllText(file,
"CREATE TYPE Fin_Description FROM nvarchar(100) NULL
GO
CREATE TABLE M_Year (CompanyID int NOT NULL, FiscalYear nvarchar(20) NOT NULL, Description Fin_Description, Seq int IDENTITY(1,1) NOT NULL,
    CONSTRAINT PK_M_Year PRIMARY KEY (CompanyID, FiscalYear))
GO
SET IDENTITY_INSERT M_Year ON
INSERT INTO M_Year (CompanyID, FiscalYear, Description, Seq) VALUES (1, '2024', N'Year 2024', 5), (1, '2025', NULL, 6)
SET IDENTITY_INSERT M_Year OFF
GO
CREATE PROCEDURE Finproc_M_YearCount @CompanyID int, @Count int OUTPUT AS SELECT @Count = COUNT(*) FROM M_Year WHERE CompanyID = @CompanyID
GO
")
        Dim upgrade As New clsNetworkUpgrade
        ' The log path is the same file with .ldf.
        Assert.True(upgrade.gf_AttachDatabase(master, name, {file, Path.ChangeExtension(file, ".ldf")}))

        Dim db = TestDatabase.Server & ";Initial Catalog=" & name
        clsConnection.strConnection = db
        ' No Seq is given, so this row takes the next identity.
        clsConnection.gf_ExecuteSQL("INSERT INTO M_Year (CompanyID, FiscalYear, Description) VALUES (1, '2026', 'Added')")

        ' attached again: the upgrade detaches the database (written back to its file) and attaches the file
        SqlConnection.ClearAllPools()
        Assert.True(upgrade.gf_AttachDatabase(master, name, {file, Path.ChangeExtension(file, ".ldf")}))
        clsConnection.strConnection = db
        Dim t = clsConnection.gf_ExecuteDataset("SELECT FiscalYear, Description, Seq FROM M_Year ORDER BY FiscalYear").Tables(0)
        Assert.Equal({"2024", "2025", "2026"}, t.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("FiscalYear"))).ToArray())
        ' 7 follows the explicit 6, so the identity carried through the detach and second attach.
        Assert.Equal(7, CInt(t.Rows(2)("Seq")))
        Dim cnt As New SqlParameter("@Count", SqlDbType.Int) With {.Direction = ParameterDirection.Output}
        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, "Finproc_M_YearCount", New SqlParameter("@CompanyID", SqlDbType.Int) With {.Value = 1}, cnt)
        ' The procedure also came back and counts all three rows of company 1.
        Assert.Equal(3, CInt(cnt.Value))
        ' Releases pooled connections so the attached database is not held open after the test.
        SqlConnection.ClearAllPools()
    End Sub
End Class
