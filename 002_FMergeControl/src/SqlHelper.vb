Option Explicit On
Option Strict Off

Imports System.Data
Imports System.Data.SqlClient

Namespace Global.FMerge.Data

    ''' <summary>
    ''' Shared data-access helper the parts call as SqlHelper (Imports FMerge.Data). Each call opens
    ''' its own connection, or runs on the connection of the transaction it is given.
    ''' </summary>
    Public NotInheritable Class SqlHelper

        ''' <summary>
        ''' Private so the class cannot be created; every member is Shared.
        ''' </summary>
        Private Sub New()
        End Sub

        ' A bare name (no blank in it) is a stored procedure; any other text is a command.
        Private Shared Function TypeOfText(ByVal commandText As String) As CommandType
            ' The test ignores leading and trailing blanks, and Nothing counts as text. For
            ' example, "usp_SaveCompany" becomes a stored procedure, while "SELECT * FROM Company"
            ' stays Text because of its space.
            If commandText IsNot Nothing AndAlso commandText.Trim.IndexOfAny(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}) < 0 Then
                Return CommandType.StoredProcedure
            End If
            Return CommandType.Text
        End Function

        ' The caller's own parameter objects go on the command, so OUTPUT values come back to them.
        Private Shared Sub AttachParameters(ByVal cmd As SqlCommand, ByVal commandParameters As IEnumerable)
            If commandParameters Is Nothing Then Exit Sub
            For Each p As Object In commandParameters
                ' Nothing entries are skipped, so a caller may leave gaps in the array.
                If p Is Nothing Then Continue For
                ' Each entry must be a SqlParameter, even through the Object() overloads; any
                ' other object makes this cast throw.
                Dim prm As SqlParameter = CType(p, SqlParameter)
                ' An input parameter left at Nothing is sent as SQL NULL. The change is made on
                ' the caller's own object and stays after the call; output parameters keep their
                ' values.
                If prm.Direction = ParameterDirection.Input AndAlso prm.Value Is Nothing Then prm.Value = DBNull.Value
                ' A SqlParameter can belong to only one parameter collection at a time, which is
                ' why the callers clear the command's collection afterwards.
                cmd.Parameters.Add(prm)
            Next
        End Sub

        Private Shared Function FillDataset(ByVal connection As SqlConnection, ByVal transaction As SqlTransaction, ByVal commandType As CommandType, ByVal commandText As String, ByVal commandParameters As IEnumerable) As DataSet
            Dim cmd As New SqlCommand(commandText, connection, transaction)
            cmd.CommandType = commandType
            AttachParameters(cmd, commandParameters)
            Dim ds As New DataSet
            Try
                Dim da As New SqlDataAdapter(cmd)
                ' Fill leaves an already open connection open. Each result set of the command
                ' becomes its own table (Table, Table1, ...).
                da.Fill(ds)
            Finally
                ' Detached again so the same parameter objects can be used for the next call.
                cmd.Parameters.Clear()
            End Try
            Return ds
        End Function

        Private Shared Function RunNonQuery(ByVal connection As SqlConnection, ByVal transaction As SqlTransaction, ByVal commandType As CommandType, ByVal commandText As String, ByVal commandParameters As IEnumerable) As Integer
            Dim cmd As New SqlCommand(commandText, connection, transaction)
            cmd.CommandType = commandType
            AttachParameters(cmd, commandParameters)
            Try
                ' Returns the number of rows affected, or -1 when the server reports none, for
                ' example under SET NOCOUNT ON.
                Return cmd.ExecuteNonQuery()
            Finally
                ' Cleared in Finally so the parameters are released even when the command fails.
                cmd.Parameters.Clear()
            End Try
        End Function

        Public Overloads Shared Function ExecuteDataset(ByVal connectionString As String, ByVal commandType As CommandType, ByVal commandText As String) As DataSet
            ' The connection is opened here and disposed when the Using block ends. The returned
            ' DataSet is already filled and needs no connection.
            Using cn As New SqlConnection(connectionString)
                cn.Open()
                Return FillDataset(cn, Nothing, commandType, commandText, Nothing)
            End Using
        End Function

        Public Overloads Shared Function ExecuteDataset(ByVal transaction As SqlTransaction, ByVal commandType As CommandType, ByVal commandText As String) As DataSet
            ' The caller owns the transaction and its connection; nothing is opened, committed or
            ' closed here.
            Return FillDataset(transaction.Connection, transaction, commandType, commandText, Nothing)
        End Function

        ''' <summary>
        ''' spName may be a procedure name or full command text; TypeOfText picks the command type
        ''' from it.
        ''' </summary>
        Public Overloads Shared Function ExecuteDataset(ByVal connectionString As String, ByVal spName As String, ByVal ParamArray parameterValues As Object()) As DataSet
            Using cn As New SqlConnection(connectionString)
                cn.Open()
                Return FillDataset(cn, Nothing, TypeOfText(spName), spName, parameterValues)
            End Using
        End Function

        Public Overloads Shared Function ExecuteDataset(ByVal transaction As SqlTransaction, ByVal spName As String, ByVal ParamArray parameterValues As Object()) As DataSet
            Return FillDataset(transaction.Connection, transaction, TypeOfText(spName), spName, parameterValues)
        End Function

        ''' <summary>
        ''' Here the caller gives the command type, unlike the ParamArray ExecuteDataset overloads,
        ''' which infer it.
        ''' </summary>
        Public Overloads Shared Function ExecuteNonQuery(ByVal connectionString As String, ByVal commandType As CommandType, ByVal commandText As String, ByVal ParamArray commandParameters As SqlParameter()) As Integer
            Using cn As New SqlConnection(connectionString)
                cn.Open()
                Return RunNonQuery(cn, Nothing, commandType, commandText, commandParameters)
            End Using
        End Function

        ''' <summary>
        ''' Runs inside the caller's transaction; a failure throws to the caller, who decides
        ''' whether to roll back.
        ''' </summary>
        Public Overloads Shared Function ExecuteNonQuery(ByVal transaction As SqlTransaction, ByVal commandType As CommandType, ByVal commandText As String, ByVal ParamArray commandParameters As SqlParameter()) As Integer
            Return RunNonQuery(transaction.Connection, transaction, commandType, commandText, commandParameters)
        End Function

    End Class

End Namespace
