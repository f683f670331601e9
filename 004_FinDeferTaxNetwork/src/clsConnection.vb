Option Explicit On 
Option Strict Off

Imports System.IO
Imports System.Data.SqlClient

''' <summary>
''' Connection settings live in the Shared strConnection, so every Shared helper below uses whatever
''' string was last assigned, whether by LoadConnectionInfomation or by another class.
''' </summary>
Public Class clsConnection
    Public strDbFilename = "DETv1.1"
    Public strDbFilenameLocal = "DETv1.1.mdf"
    Public Shared strConnection As String

    Public Shared Function gf_ExecuteDataset(ByVal strSQL As String) As DataSet
        Dim dsData As DataSet = SqlHelper.ExecuteDataset(strConnection, CommandType.Text, strSQL)

        Return dsData
    End Function

    Public Shared Function gf_ExecuteStoredProcedure(ByVal commandType As CommandType, _
            ByVal commandText As String, ByVal ParamArray commandParameters() As SqlParameter) As Object

        Return SqlHelper.ExecuteNonQuery(strConnection, commandType, commandText, commandParameters)
    End Function
    Public Shared Function gf_ExecuteStoredProcedureDataSet(ByVal commandType As CommandType, ByVal commandText As String, ByVal ParamArray commandParameters() As SqlParameter) As DataSet
        Dim dsData As DataSet
        dsData = SqlHelper.ExecuteDataset(strConnection, commandText, commandParameters)
        Return dsData
    End Function
    ''' <summary>
    ''' Opens its own connection and runs strSql as a non-query, returning True. A SqlException is
    ''' shown in a message box and gives False. An Open failure or any other exception reaches the
    ''' caller. The Finally block closes the connection on both Try paths.
    ''' </summary>
    Public Shared Function gf_ExecuteSQL(ByVal strSql As String) As Boolean
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand
        If cnn.State = ConnectionState.Open Then cnn.Close()
        cnn.ConnectionString = strConnection
        cnn.Open()

        cmd = New SqlCommand(strSql, cnn)

        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As SqlException
            MessageBox.Show(ex.Message.ToString)
            Return False
        Finally
            cnn.Close()
        End Try

    End Function
    Public Sub ReadProgramRegistry()

    End Sub
    ''' <summary>
    ''' Reads FMerge_theme.xml in strAppLocation and copies the first row of its M_MimetiaServer
    ''' table into myServer. It then builds strConnection from that row. With no rows, strConnection
    ''' keeps its previous value.
    ''' </summary>
    Sub LoadConnectionInfomation(ByVal strAppLocation As String)

        Dim dtConnection As New DataTable
        Dim sFileName As String
        Dim fs As FileStream
        Dim dsConnection As New DataSet

        sFileName = strAppLocation & "\FMerge_theme.xml"
        ' FileMode.Open throws if the file is absent, and because this is before the Try, that
        ' error goes to the caller instead of the error handler.
        fs = New FileStream(sFileName, FileMode.Open)

        Try
            dsConnection.ReadXml(fs)
            fs.Close()

            dtConnection = dsConnection.Tables(dsConnection.Tables.IndexOf("M_MimetiaServer"))
            If dtConnection.Rows.Count > 0 Then

                Dim drServerInfo As DataRow = dtConnection.Rows(0)
                ' Columns are read by position, so the file must keep the order IsNetwork,
                ' ServerName, UserId, UserPassword.
                myServer.IsNetwork = CType(drServerInfo(0), Boolean)
                myServer.ServerName = drServerInfo(1).ToString
                myServer.UserId = drServerInfo(2).ToString
                myServer.UserPassword = drServerInfo(3).ToString

                If myServer.IsNetwork = True Then
                    ' For server SRV1 and user u this gives Data Source=SRV1;Initial
                    ' Catalog=DETv1.1;User ID=u;Password= followed by the stored password.
                    strConnection = "Data Source=" & myServer.ServerName & _
                                               ";Initial Catalog=" & strDbFilename & _
                                               ";User ID=" & myServer.UserId & _
                                               ";Password=" & myServer.UserPassword

                Else
                    strConnection = "Data Source=.\SQLEXPRESS;AttachDbFilename=" & _
                                                strAppLocation & "\" & strDbFilenameLocal & _
                                                ";Integrated Security=True;Connect Timeout=30;User Instance=True"
                End If

            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        Finally
            ' Also closes the stream when ReadXml fails; closing it again after the earlier Close
            ' has no effect.
            fs.Close()
        End Try

    End Sub

End Class
