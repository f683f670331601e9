' Stand-in for Microsoft SQL Server (see ../README.md): a TDS server on 127.0.0.1 that hands every query on
' to PostgreSQL. This file: settings, the listener, and the command-line attach used by start.sh.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Xml.Linq

Public Class Settings
    Public Shared Port As Integer = 1433
    Public Shared User As String = "sa"
    Public Shared Password As String = ""
    Public Shared PgHost As String = "127.0.0.1"
    Public Shared PgPort As Integer = 54329
    Public Shared PgUser As String = "postgres"

    Public Shared Sub Load()
        Dim file = IO.Path.Combine(AppContext.BaseDirectory, "SqlServerStandIn.settings.xml")
        If Not IO.File.Exists(file) Then Return
        Dim x = XDocument.Load(file).Root
        If x.Element("Port") IsNot Nothing Then Port = CInt(x.Element("Port").Value)
        If x.Element("User") IsNot Nothing Then User = x.Element("User").Value
        If x.Element("Password") IsNot Nothing Then Password = x.Element("Password").Value
        If x.Element("PgHost") IsNot Nothing Then PgHost = x.Element("PgHost").Value
        If x.Element("PgPort") IsNot Nothing Then PgPort = CInt(x.Element("PgPort").Value)
        If x.Element("PgUser") IsNot Nothing Then PgUser = x.Element("PgUser").Value
    End Sub

    Public Shared Function PgConnectionString(ByVal database As String) As String
        Return "Host=" & PgHost & ";Port=" & PgPort & ";Username=" & PgUser & ";Database=" & database &
            ";Pooling=true;Connection Idle Lifetime=30;Connection Pruning Interval=5;Include Error Detail=true;Timeout=30;Command Timeout=0;No Reset On Close=false"
    End Function
End Class

Module Program
    Function Main(ByVal args As String()) As Integer
        Settings.Load()
        Catalog.EnsureServer()
        If args.Length >= 3 AndAlso args(0) = "--attach" Then
            Dim s As New Engine.Session("master", New Engine.NullSink())
            Try
                Engine.AttachDatabase(s, args(1), args(2))
                Console.WriteLine("attached " & args(1) & " from " & args(2))
                Return 0
            Catch ex As Exception
                Console.Error.WriteLine("attach failed: " & ex.Message)
                Return 1
            End Try
        End If
        ' Binding to the loopback address means only clients on this machine can connect, unlike
        ' SQL Server, which can also be set to accept TCP connections from other hosts.
        Dim listener As New TcpListener(IPAddress.Loopback, Settings.Port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & Settings.Port)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() TdsSession.Serve(client))
            t.IsBackground = True
            t.Start()
        Loop
    End Function
End Module
