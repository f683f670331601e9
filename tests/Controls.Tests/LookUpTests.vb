Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' The lookup against a table of the tests' own on the SQL Server stand-in (127.0.0.1), as a screen
''' points it at the company database.
''' </summary>
Public Class LookUpTests

    ''' <summary>
    ''' The server login used by every connection of these tests; DatabaseName is dropped and
    ''' created again for each test.
    ''' </summary>
    Private Const Server As String = "Data Source=127.0.0.1;User ID=sa;Password=FinDefTax2026"
    Private Const DatabaseName As String = "ControlsTests"
    Private ReadOnly strConnection As String = Server & ";Initial Catalog=" & DatabaseName

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each one starts from a new database holding
    ''' M_Item with A001 at 20.00, A002 at 12.50, and p_ItemFromRate.
    ''' </summary>
    Public Sub New()
        ' Pooled connections to the database dropped below would be handed out again broken.
        SqlConnection.ClearAllPools()
        Using cn As New SqlConnection(Server & ";Initial Catalog=master")
            cn.Open()
            ' The existence check keeps DROP from failing on the first run, when the database is
            ' not there yet.
            Dim cmd As New SqlCommand("IF EXISTS (SELECT name FROM sysdatabases WHERE name = '" & DatabaseName & "') DROP DATABASE [" & DatabaseName & "]", cn)
            cmd.ExecuteNonQuery()
            cmd = New SqlCommand("CREATE DATABASE [" & DatabaseName & "]", cn)
            cmd.ExecuteNonQuery()
        End Using
        Using cn As New SqlConnection(strConnection)
            cn.Open()
            Dim cmd As New SqlCommand("CREATE TABLE M_Item (Code nvarchar(10) NOT NULL, Description nvarchar(50) NULL, Rate decimal(18,2) NULL)", cn)
            cmd.ExecuteNonQuery()
            ' Both rows go in with one multi-row VALUES statement and named parameters.
            cmd = New SqlCommand("INSERT INTO M_Item (Code, Description, Rate) VALUES (@c1, @d1, @r1), (@c2, @d2, @r2)", cn)
            cmd.Parameters.AddWithValue("@c1", "A001") : cmd.Parameters.AddWithValue("@d1", "Plant") : cmd.Parameters.AddWithValue("@r1", 20D)
            cmd.Parameters.AddWithValue("@c2", "A002") : cmd.Parameters.AddWithValue("@d2", "Motor vehicle") : cmd.Parameters.AddWithValue("@r2", 12.5D)
            cmd.ExecuteNonQuery()
            ' @MinRate here is the procedure's own declaration inside the script, not a parameter
            ' of the command.
            cmd = New SqlCommand("CREATE PROCEDURE p_ItemFromRate @MinRate decimal(18,2) AS SELECT Code, Description FROM M_Item WHERE Rate >= @MinRate", cn)
            cmd.Parameters.Clear()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' The lookup reports a failed query in a message box, which would wait for a click: the body runs
    ' on a thread of its own, and a body that does not end in time fails the test.
    Private Shared Sub RunWithin(ByVal body As Action)
        ' An exception on the worker thread would not fail the test by itself, so it is caught
        ' there and rethrown below.
        Dim failure As Exception = Nothing
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              body()
                                          Catch ex As Exception
                                              failure = ex
                                          End Try
                                      End Sub)
        ' A background thread that is still blocked by a message box after the timeout does not
        ' keep the test process alive.
        t.IsBackground = True
        ' Windows Forms controls and message boxes need a single-threaded apartment.
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        Assert.True(t.Join(TimeSpan.FromSeconds(60)), "the lookup stopped at a message box")
        ' Wraps the failure and keeps the original as the inner exception, so its stack trace is
        ' kept.
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    <Fact>
    Public Sub CodeSetAsTextHoldsTheMatchingRowForItsColumns()
        RunWithin(AddressOf CodeSetAsText)
    End Sub

    Private Sub CodeSetAsText()
        Using lk As New DrateTix.FMerge_LookUp()
            lk.ConnectionString = strConnection
            lk.SetQuerry = "SELECT Code, Description, Rate FROM M_Item"
            lk.ReturnValue = "Code"

            ' Setting Text to a code looks up the row whose ReturnValue column, Code, holds it.
            lk.Text = "A002"

            Assert.Equal("A002", lk.Text)
            ' The Text overload with a column name reads that column of the held row: A002's
            ' Description and its Rate of 12.50.
            Assert.Equal("Motor vehicle", lk.Text("Description"))
            Assert.Equal(12.5D, CDec(lk.Text("Rate")))
            Assert.Equal("A002", lk.DataRow(0)("Code"))
        End Using
    End Sub

    <Fact>
    Public Sub StoredProcedureLookUpListsOnlyTheRowsItsParameterSelects()
        RunWithin(AddressOf StoredProcedureLookUp)
    End Sub

    Private Sub StoredProcedureLookUp()
        Using lk As New DrateTix.FMerge_LookUp()
            lk.ConnectionString = strConnection
            lk.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.StoredProcedures
            lk.SetQuerry = "p_ItemFromRate"
            ' MinRate 15 lets through A001 (20.00) and leaves out A002 (12.50), so the fetched
            ' result has one row.
            lk.SQLParam(New SqlParameter("@MinRate", 15D))
            lk.ReturnValue = "Code"

            lk.Text = "A001"

            Assert.Equal("Plant", lk.Text("Description"))
            ' The list window's dsetQuerry holds the procedure's result.
            Dim rows = lk.frmLookUpDGV.dsetQuerry.Tables(0).Rows
            Assert.Equal(1, rows.Count)
            Assert.Equal("A001", rows(0)("Code"))
        End Using
    End Sub

    <Fact>
    Public Sub LookupColumnOfTheEntryGridFindsTheKeyOfTheShownDescription()
        RunWithin(AddressOf LookupColumn)
    End Sub

    Private Sub LookupColumn()
        ' A Windows Forms timer ticks on this thread, so the window-closing handler below runs
        ' only while the click further down pumps messages.
        Using frm As New Form(), tmrWindows As New Timer With {.Interval = 100}
            Dim grid As New DrateTix.FMerge_DataGridViewEntry()
            grid.Dock = DockStyle.Fill
            grid.Columns.Add(New DrateTix.FMerge_DataGridViewEntry.LookupColumn() With {.Name = "Item"})
            grid.Rows.Add("Motor vehicle")
            frm.Controls.Add(grid)
            ' Arguments: key column Code, the connection, the query, an empty string, and
            ' Description as the shown column.
            grid.AddLookupData("Code", strConnection, "SELECT Code, Description FROM M_Item", "", "Description")
            frm.Show()

            grid.CurrentCell = grid.Rows(0).Cells("Item")
            Assert.True(grid.BeginEdit(True))
            Dim ctl = Assert.IsType(Of DrateTix.FMerge_DataGridViewEntry.LookupCell.LookupEditingControl)(grid.EditingControl)
            Assert.Equal("Motor vehicle", ctl.Text)
            ' The editing control shows the description from the cell and resolves it back to the
            ' key A002.
            Assert.Equal("A002", ctl.Text("Code"))

            ' A key that the query does not select: the list, which hides the key column when it binds,
            ' reports it in a message box and opens all the same.
            Assert.True(grid.EndEdit())
            ' ItemKey is not a column that the query selects.
            grid.AddLookupData("ItemKey", strConnection, "SELECT Code, Description FROM M_Item", "", "Description")
            Assert.True(grid.BeginEdit(True))
            Dim lstWindows As New List(Of String)
            ' Records the type name of each visible window other than the test form and closes it,
            ' so the message box and then the list are both seen.
            AddHandler tmrWindows.Tick, Sub()
                                            For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
                                                If frmOpen IsNot frm AndAlso frmOpen.Visible Then
                                                    lstWindows.Add(frmOpen.GetType.Name)
                                                    frmOpen.Close()
                                                End If
                                            Next
                                        End Sub
            tmrWindows.Start()
            ' Called directly with no sender, as the lookup button's click would.
            CType(grid.EditingControl, DrateTix.FMerge_DataGridViewEntry.LookupCell.LookupEditingControl).btnLookUp_Click(Nothing, EventArgs.Empty)
            tmrWindows.Stop()
            ' The message box comes first and the list window opens after it.
            Assert.Equal({"MessageBoxForm", "FMerge_LookUpDGV"}, lstWindows)
        End Using
    End Sub

    <Fact>
    Public Sub TextWithIncludeIDReadsTheReturnValueOfTheHeldRow()
        RunWithin(AddressOf TextWithIncludeID)
    End Sub

    Private Sub TextWithIncludeID()
        Using lk As New DrateTix.FMerge_LookUp()
            lk.ConnectionString = strConnection
            lk.SetQuerry = "SELECT Code, Description, Rate FROM M_Item"
            lk.ReturnValue = "Code"
            ' With IncludeID set, Text still reads back the ReturnValue of the held row.
            lk.IncludeID = True

            lk.Text = "A002"

            Assert.Equal("A002", lk.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ListPageLoadsWhenItsFirstRowHoldsANull()
        ' Runs on the test thread: the data is built here and no query reaches the server.
        Using frm As New DrateTix.FMerge_LookUpDGV()
            Dim tbl As New DataTable()
            tbl.Columns.Add("Code", GetType(String))
            tbl.Columns.Add("Description", GetType(String))
            tbl.Columns.Add("RowNo", GetType(Integer))
            ' The first row's Description is DBNull, the case this test covers.
            tbl.Rows.Add("A001", DBNull.Value, 1)
            tbl.Rows.Add("A002", "Motor vehicle", 2)
            frm.dsetQuerry = New DataSet()
            frm.dsetQuerry.Tables.Add(tbl)
            ' Ten rows per page on page 1 of 1, so both rows (RowNo 1 and 2) should land on the
            ' page that refreshDg builds.
            frm.intRowPerPage = 10
            frm.intCurrentPage = 1
            frm.intPageNumber = 1

            frm.refreshDg()

            ' The grid is bound to a DataTable page; its second row still carries the description.
            Dim page = Assert.IsType(Of DataTable)(frm.dgvLookUp.DataSource)
            Assert.Equal(2, page.Rows.Count)
            Assert.Equal("Motor vehicle", page.Rows(1)("Description"))
        End Using
    End Sub

End Class
