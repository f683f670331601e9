Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' A program folder and a copy of the base database on the SQL Server stand-in for one test, and the
''' patch window (Fin_DeferTaxPatch) used as a user uses it (message boxes read and closed by MessageWatch).
''' </summary>
Public Class PatchProgram
    Implements IDisposable

    ''' <summary>
    ''' The server and login shared by ConnectionString and the network entry written by WriteTheme.
    ''' </summary>
    Public Const Server As String = "127.0.0.1"
    Public Const UserId As String = "sa"
    Public Const Password As String = "FinDefTax2026"

    ''' <summary>
    ''' A folder unique to each instance, removed again in Dispose.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath, "DatabasePatch.Tests." & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Eight hex characters of a GUID keep databases from different tests apart on the same server.
    ''' </summary>
    Public ReadOnly DatabaseName As String = "DETv1.1_Patch" & Guid.NewGuid.ToString("N").Substring(0, 8)
    Public ReadOnly Window As New DatabasePatch.Fin_DeferTaxPatch
    ''' <summary>The program's connection (globalModule.gclsConnection), made when the window loads.</summary>
    Public ReadOnly Connection As DatabasePatch.clsConnection

    Private ReadOnly mwMessages As MessageWatch
    Private blnAttached As Boolean

    Public Sub New()
        Directory.CreateDirectory(Folder)
        ' An empty file under the program's executable name, in the folder that tests give as the
        ' location in PressPatch.
        File.WriteAllText(Path.Combine(Folder, "FinDefTax.exe"), "")
        mwMessages = New MessageWatch(Window)
        ' Showing and pumping messages lets the window's Load run, which creates the connection
        ' read next.
        Window.Show()
        Application.DoEvents()
        ' The program's connection opens this test's own database.
        Connection = CType(GetType(DatabasePatch.clsConnection).Assembly.GetType("DatabasePatch.globalModule").GetField("gclsConnection").GetValue(Nothing), DatabasePatch.clsConnection)
        Connection.strDbFilename = DatabaseName
        ' strConnection is Shared, so it is emptied here; otherwise it would carry over from an
        ' earlier test in the same process.
        DatabasePatch.clsConnection.strConnection = ""
    End Sub

    ''' <summary>FMerge_theme.xml in network mode, pointing at the stand-in, as the user's program folder holds it.</summary>
    Public Sub WriteTheme(ByVal blnWithServer As Boolean)
        ' Writes a NewDataSet with an M_MimetiaServer table and its schema; with blnWithServer
        ' False the table has its columns but no row.
        Dim dsTheme As New DataSet("NewDataSet")
        Dim tblServer As DataTable = dsTheme.Tables.Add("M_MimetiaServer")
        tblServer.Columns.Add("IsNetwork", GetType(Boolean))
        tblServer.Columns.Add("ServerName", GetType(String))
        tblServer.Columns.Add("UserId", GetType(String))
        tblServer.Columns.Add("UserPassword", GetType(String))
        If blnWithServer Then tblServer.Rows.Add(True, Server, UserId, Password)
        dsTheme.WriteXml(Path.Combine(Folder, "FMerge_theme.xml"), XmlWriteMode.WriteSchema)
    End Sub

    ''' <summary>A copy of the shipped base database attached under this test's database name.</summary>
    Public Sub AttachBaseDatabase()
        Dim sCopy As String = Path.Combine(Folder, "DETv1.1.mdf")
        ' The shipped file is copied from the test output folder, so the attach works on a copy of
        ' this test's own and the original stays as it was.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DETv1.1.mdf"), sCopy)
        Using cnn As New SqlConnection(ConnectionString("master"))
            cnn.Open()
            ' Attaches through master, since the database does not exist yet.
            Dim cmd As New SqlCommand("sp_attach_db", cnn)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@dbname", DatabaseName)
            cmd.Parameters.AddWithValue("@filename1", sCopy)
            cmd.ExecuteNonQuery()
        End Using
        ' Set only after the attach succeeds, so Dispose detaches only what this instance
        ' attached.
        blnAttached = True
    End Sub

    Public Function ConnectionString(ByVal sDatabase As String) As String
        Return "Data Source=" & Server & ";Initial Catalog=" & sDatabase & ";User ID=" & UserId & ";Password=" & Password
    End Function

    Public Function Query(ByVal sSQL As String) As DataTable
        Dim tblResult As New DataTable
        ' Fill opens and closes the connection by itself.
        Using da As New SqlDataAdapter(sSQL, ConnectionString(DatabaseName))
            da.Fill(tblResult)
        End Using
        Return tblResult
    End Function

    ''' <summary>Every table with its columns and every stored procedure, one line each, sorted.</summary>
    Public Function Catalog() As List(Of String)
        Dim lstCatalog As New List(Of String)
        For Each drColumn As DataRow In Query("SELECT TABLE_NAME, COLUMN_NAME, DATA_TYPE FROM INFORMATION_SCHEMA.COLUMNS").Rows
            ' Each column becomes a "Table.Column type" line.
            lstCatalog.Add(drColumn(0) & "." & drColumn(1) & " " & drColumn(2))
        Next
        For Each drProcedure As DataRow In Query("SELECT name FROM sysobjects WHERE OBJECTPROPERTY(id, 'IsProcedure') = 1").Rows
            lstCatalog.Add("procedure " & drProcedure(0))
        Next
        ' Sorting ignores case, so two catalogs compare the same whatever order the queries return
        ' them in.
        lstCatalog.Sort(StringComparer.OrdinalIgnoreCase)
        Return lstCatalog
    End Function

    Public Function TableExists(ByVal sTable As String) As Boolean
        ' Single quotes are doubled before the name goes into the SQL; exactly one match counts as
        ' existing.
        Return Query("SELECT name FROM sys.tables WHERE name = '" & sTable.Replace("'", "''") & "'").Rows.Count = 1
    End Function

    ''' <summary>The patch's script resources: name and text.</summary>
    Public Shared Function Scripts() As Dictionary(Of String, String)
        Dim dicScripts As New Dictionary(Of String, String)
        ' Reads the invariant resource set of the patch assembly, creating it if needed and
        ' falling back to parent cultures; only string values are kept.
        Dim rm As New Resources.ResourceManager("DatabasePatch.Resources", GetType(DatabasePatch.clsConnection).Assembly)
        For Each de As DictionaryEntry In rm.GetResourceSet(Globalization.CultureInfo.InvariantCulture, True, True)
            If TypeOf de.Value Is String Then dicScripts(CStr(de.Key)) = CStr(de.Value)
        Next
        Return dicScripts
    End Function

    ''' <summary>Unticks Default Location, types the folder and presses Patch.</summary>
    Public Sub PressPatch(ByVal sLocation As String)
        ' Default Location has to be off before a typed location is used.
        CType(Control("chkDefault"), CheckBox).Checked = False
        Control("txtLocation").Text = sLocation
        ' The click runs under the watch, so the message boxes the patch shows are read and
        ' closed.
        Run(Sub() CType(Control("btnPatch"), Button).PerformClick())
    End Sub

    Public Sub Run(ByVal actStep As Action)
        mwMessages.Run(actStep)
    End Sub

    Public ReadOnly Property Messages As List(Of String)
        Get
            Return mwMessages.Messages
        End Get
    End Property

    Public Function Control(ByVal sName As String) As Control
        ' Searches nested controls and takes the first match; a missing name throws on the index.
        Return Window.Controls.Find(sName, True)(0)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mwMessages.Dispose()
        Window.Dispose()
        If blnAttached Then
            ' Pooled connections keep the database in use, which would make the detach fail.
            SqlConnection.ClearAllPools()
            Using cnn As New SqlConnection(ConnectionString("master"))
                cnn.Open()
                Dim cmd As New SqlCommand("sp_detach_db", cnn)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("@dbname", DatabaseName)
                cmd.ExecuteNonQuery()
            End Using
        End If
        ' The folder is deleted last, after the detach has released the copied mdf.
        Directory.Delete(Folder, True)
    End Sub
End Class
