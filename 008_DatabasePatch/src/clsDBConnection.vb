' Holds the SQL Server connection string. LoadConnectionInfomation builds it from global server,
' database, user, password and timeout values, and DBConnectionString exposes it read-only. The
' property returns Nothing until that load method has run.
Option Explicit On
Public Class clsDBConnection

    Private prvstrDBConnectionString As String


    ''' <summary>
    ''' DBConnectionString
    ''' </summary>
    Public Overloads ReadOnly Property DBConnectionString() As String
        Get

            Return prvstrDBConnectionString

        End Get
    End Property

    ''' <summary>
    ''' LoadConnectionInfomation
    ''' </summary>
    ''' <remarks>LoadConnectionInfomation</remarks>
    Friend Sub LoadConnectionInfomation(ByVal strDBPath As String)

        Dim strConnectionString As String

        strConnectionString = "SERVER=" & gstrServerName & ";DATABASE=" & gstrDatabaseName & ";UID=" & gstrUserName _
                        & ";PWD=" & gstrPassword & ";Connection Timeout=" _
                        & gstrTimeOut

        prvstrDBConnectionString = strConnectionString

    End Sub

End Class
