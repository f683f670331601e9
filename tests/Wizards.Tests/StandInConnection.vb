Imports System.Data.SqlClient
Imports FMerge.Data

''' <summary>
''' The connection object the wizards are given (late-bound clsConnection): the program's two calls,
''' gf_ExecuteDataset and gf_ExecuteStoredProcedure, on SqlHelper against the SQL Server stand-in
''' (stubs/SqlServer) holding the base database DETv1.1.
''' </summary>
Public Class StandInConnection
    Public Const ConnectionString As String = "Data Source=127.0.0.1;Initial Catalog=DETv1.1;User ID=sa;Password=FinDefTax2026"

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
