Imports System.Data.SqlClient
Imports FMerge.Data

''' <summary>
''' The connection object the wizards are given (late-bound clsConnection): the program's two calls,
''' gf_ExecuteDataset and gf_ExecuteStoredProcedure, on SqlHelper against the SQL Server stand-in
''' (stubs/SqlServer) holding a copy of the base database DETv1.1 patched as Masters.Tests patches it.
''' </summary>
Public Class StandInConnection
    Private Shared ReadOnly dbPatched As New Lazy(Of MastersDatabase)(Function() New MastersDatabase)

    Public Shared ReadOnly Property ConnectionString As String
        Get
            Return BaseDatabase.MasterConnection.Replace("master", dbPatched.Value.Database.DatabaseName)
        End Get
    End Property

    ' The database is made before the wizard that is given this connection opens.
    Public Sub New()
        dbPatched.Value.Database.Query("SELECT 1")
    End Sub

    Public Function gf_ExecuteDataset(ByVal strSQL As String) As DataSet
        Return SqlHelper.ExecuteDataset(ConnectionString, CommandType.Text, strSQL)
    End Function

    Public Function gf_ExecuteStoredProcedure(ByVal commandType As CommandType, ByVal commandText As String, ByVal ParamArray commandParameters As SqlParameter()) As Object
        Return SqlHelper.ExecuteNonQuery(ConnectionString, commandType, commandText, commandParameters)
    End Function

    ' One value of a query with parameters, for the tests' checks.
    Public Shared Function Scalar(ByVal sSql As String, ByVal ParamArray prm As SqlParameter()) As Object
        Using cn As New SqlConnection(ConnectionString)
            cn.Open()
            Using cmd As New SqlCommand(sSql, cn)
                cmd.Parameters.AddRange(prm)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function
End Class
