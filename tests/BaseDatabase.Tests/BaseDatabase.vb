Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' A copy of the shipped base database (DETv1.1.mdf) attached on the SQL Server stand-in under a name of
''' its own, with sp_attach_db called as the network upgrade (004 clsNetworkUpgrade) calls it, and the
''' program's connection (FinDefTax.clsConnection) pointed at it.
''' </summary>
Public Class BaseDatabase
    Implements IDisposable

    Public Const MasterConnection As String = "Data Source=127.0.0.1;Initial Catalog=master;User ID=sa;Password=FinDefTax2026"

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath, "BaseDatabase.Tests." & Guid.NewGuid.ToString("N"))
    Public ReadOnly DatabaseName As String = "DETv1.1_Base" & Guid.NewGuid.ToString("N").Substring(0, 8)

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Dim sFiles() As String = {Path.Combine(Folder, "DETv1.1.mdf"), Path.Combine(Folder, "DETv1.1_log.LDF")}
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DETv1.1.mdf"), sFiles(0))
        Using cnn As New SqlConnection(MasterConnection)
            cnn.Open()
            Dim cmdAttach As New SqlCommand("sp_attach_db", cnn)
            cmdAttach.CommandType = CommandType.StoredProcedure
            cmdAttach.Parameters.Add(New SqlParameter("@dbname", DatabaseName))
            cmdAttach.Parameters.Add(New SqlParameter("@filename1", sFiles(0)))
            cmdAttach.Parameters.Add(New SqlParameter("@filename2", sFiles(1)))
            cmdAttach.ExecuteNonQuery()
        End Using
        FinDefTax.clsConnection.strConnection = MasterConnection.Replace("master", DatabaseName)
    End Sub

    ''' <summary>Runs one statement on the attached database with the values as @p0, @p1, …; returns its first table.</summary>
    Public Function Query(ByVal sSQL As String, ParamArray oValues() As Object) As DataTable
        Using cnn As New SqlConnection(FinDefTax.clsConnection.strConnection)
            Dim dsResult As New DataSet
            Call New SqlDataAdapter(Command(sSQL, cnn, oValues)).Fill(dsResult)
            Return If(dsResult.Tables.Count > 0, dsResult.Tables(0), Nothing)
        End Using
    End Function

    ''' <summary>Runs one statement (or a script) on the attached database with the values as @p0, @p1, …</summary>
    Public Sub Execute(ByVal sSQL As String, ParamArray oValues() As Object)
        Using cnn As New SqlConnection(FinDefTax.clsConnection.strConnection)
            cnn.Open()
            Command(sSQL, cnn, oValues).ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Adds a business source of a company (for a test's own figures); returns its key.</summary>
    Public Function AddSource(ByVal intCompanyID As Integer, ByVal sCode As String, ByVal sDescription As String) As Integer
        Execute("INSERT INTO M_AR_BizSource (CompanyID, Code, Description, IsSystem) VALUES (@p0, @p1, @p2, 0)", intCompanyID, sCode, sDescription)
        Return CInt(Query("SELECT Fin_AR_BizSource_Code FROM M_AR_BizSource WHERE CompanyID = @p0 AND Code = @p1", intCompanyID, sCode).Rows(0)(0))
    End Function

    Private Shared Function Command(ByVal sSQL As String, ByVal cnn As SqlConnection, ByVal oValues() As Object) As SqlCommand
        Dim cmd As New SqlCommand(sSQL, cnn)
        For i As Integer = 0 To oValues.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, oValues(i))
        Next
        Return cmd
    End Function

    ''' <summary>A global of the program (FinDefTax globalModule, which the program keeps to itself).</summary>
    Public Shared Property ProgramGlobal(ByVal sName As String) As Object
        Get
            Return GetType(FinDefTax.clsLogin).Assembly.GetType("FinDefTax.globalModule").GetField(sName).GetValue(Nothing)
        End Get
        Set(ByVal value As Object)
            GetType(FinDefTax.clsLogin).Assembly.GetType("FinDefTax.globalModule").GetField(sName).SetValue(Nothing, value)
        End Set
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        SqlConnection.ClearAllPools()
        Using cnn As New SqlConnection(MasterConnection)
            cnn.Open()
            Dim cmdDetach As New SqlCommand("sp_detach_db", cnn)
            cmdDetach.CommandType = CommandType.StoredProcedure
            cmdDetach.Parameters.AddWithValue("@dbname", DatabaseName)
            cmdDetach.ExecuteNonQuery()
        End Using
        Directory.Delete(Folder, True)
    End Sub
End Class
