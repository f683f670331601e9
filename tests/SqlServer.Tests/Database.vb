Imports System.IO

''' <summary>
''' A database of the tests' own on the SQL Server stand-in, made anew for each test class, reached the way the
''' network programs reach theirs: clsConnection.strConnection with a SQL login on 127.0.0.1.
''' </summary>
Public Class TestDatabase
    Implements IDisposable

    Public Const Server As String = "Data Source=127.0.0.1;User ID=sa;Password=FinDefTax2026"
    Public Shared ReadOnly Master As String = Server & ";Initial Catalog=master"
    Public ReadOnly Name As String
    Public ReadOnly ConnectionString As String

    Public Sub New(ByVal name As String)
        Me.Name = name
        Using cn As New SqlConnection(Master)
            cn.Open()
            Dim cmd As New SqlCommand("IF EXISTS (SELECT name FROM sysdatabases WHERE name = '" & name & "') DROP DATABASE [" & name & "]", cn)
            cmd.ExecuteNonQuery()
            cmd = New SqlCommand("CREATE DATABASE [" & name & "]", cn)
            cmd.ExecuteNonQuery()
        End Using
        ConnectionString = Server & ";Initial Catalog=" & name
        Use()
    End Sub

    ''' <summary>Points the program's data layer at this database.</summary>
    Public Sub Use()
        clsConnection.strConnection = ConnectionString
        FinDefTax.clsConnection.strConnection = ConnectionString
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SqlConnection.ClearAllPools()
    End Sub
End Class
