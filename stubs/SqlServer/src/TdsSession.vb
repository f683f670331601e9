' Part of the SQL Server stand-in: one client connection: login, then requests until the client leaves.
Imports System.IO
Imports System.Net.Sockets

Public Class TdsSession
    Implements Engine.IResultSink

    Private ReadOnly client As TcpClient
    Private ReadOnly stream As NetworkStream
    Private ReadOnly w As TdsWriter
    Private session As Engine.Session
    Private resetPending As Boolean

    Private Sub New(ByVal c As TcpClient)
        client = c
        c.NoDelay = True
        stream = c.GetStream()
        w = New TdsWriter(stream)
    End Sub

    Public Shared Sub Serve(ByVal c As TcpClient)
        Dim s As New TdsSession(c)
        Try
            s.Run()
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine("session ended: " & ex.ToString())
        Finally
            Try
                If s.session IsNot Nothing Then s.session.Close()
            Catch
            End Try
            c.Close()
        End Try
    End Sub

    ''' <summary>Reads one whole message (all its packets); returns its type, or -1 at end of stream.</summary>
    Private Function ReadMessage(ByRef data As Byte()) As Integer
        Dim ms As New MemoryStream()
        Dim type As Integer = -1
        Do
            Dim hdr(7) As Byte
            If Not ReadFull(hdr, 8) Then Return -1
            type = hdr(0)
            ' Both reset bits set the same flag, so the code cannot tell which one came, whereas
            ' SQL Server keeps the open transaction when only the skip-transaction reset is
            ' requested.
            If (hdr(1) And &H18) <> 0 Then resetPending = True
            Dim len = (CInt(hdr(2)) << 8) Or hdr(3)
            Dim body(len - 9) As Byte
            If len > 8 AndAlso Not ReadFull(body, len - 8) Then Return -1
            ms.Write(body, 0, len - 8)
            If (hdr(1) And 1) <> 0 Then Exit Do
        Loop
        data = ms.ToArray()
        Return type
    End Function

    Private Function ReadFull(ByVal buf As Byte(), ByVal n As Integer) As Boolean
        Dim got = 0
        While got < n
            Dim r = stream.Read(buf, got, n - got)
            If r <= 0 Then Return False
            got += r
        End While
        Return True
    End Function

    Private Sub Run()
        Dim data As Byte() = Nothing
        Do
            Dim type = ReadMessage(data)
            If type < 0 Then Exit Do
            If resetPending AndAlso session IsNot Nothing Then
                session.Reset()
                resetPending = False
            End If
            Select Case type
                Case &H12 : PreLogin(data)
                Case &H10
                    If Not Login(data) Then Exit Do
                Case &H1 : SqlBatch(data)
                Case &H3 : Rpc(data)
                Case &HE : TransactionManager(data)
                Case &H6
                    ' An attention gets the attention-acknowledged DONE at once, and nothing is
                    ' cancelled, because each request here has run to its end before the next
                    ' message is read.
                    w.Done(&HFD, &H20, 0, 0) : w.Flush()
                Case &H7 : BulkLoad(data)
                Case Else
                    Throw New IOException("unexpected TDS message type " & type)
            End Select
        Loop
    End Sub

    Private Sub PreLogin(ByVal data As Byte())
        ' VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS
        Dim opts As New List(Of Tuple(Of Byte, Byte()))
        opts.Add(Tuple.Create(CByte(0), New Byte() {15, 0, 7, 208, 0, 0}))
        opts.Add(Tuple.Create(CByte(1), New Byte() {2}))
        opts.Add(Tuple.Create(CByte(2), New Byte() {0}))
        opts.Add(Tuple.Create(CByte(3), New Byte() {}))
        opts.Add(Tuple.Create(CByte(4), New Byte() {0}))
        Dim offset = opts.Count * 5 + 1
        For Each o In opts
            w.B(o.Item1) : w.B(CByte(offset >> 8)) : w.B(CByte(offset And &HFF))
            w.B(CByte(o.Item2.Length >> 8)) : w.B(CByte(o.Item2.Length And &HFF))
            offset += o.Item2.Length
        Next
        w.B(&HFF)
        For Each o In opts
            w.Bytes(o.Item2)
        Next
        w.Flush()
    End Sub

    Private Function LoginField(ByVal r As TdsReader, ByVal at As Integer) As String
        Dim off = r.Data(at) Or (CInt(r.Data(at + 1)) << 8)
        Dim len = r.Data(at + 2) Or (CInt(r.Data(at + 3)) << 8)
        Return Text.Encoding.Unicode.GetString(r.Data, off, len * 2)
    End Function

    Private Function Login(ByVal data As Byte()) As Boolean
        Dim r As New TdsReader(data)
        Dim packetSize = BitConverter.ToInt32(data, 8)
        Dim user = LoginField(r, 40)
        Dim pwOff = data(44) Or (CInt(data(45)) << 8)
        Dim pwLen = data(46) Or (CInt(data(47)) << 8)
        Dim pw(pwLen * 2 - 1) As Byte
        For i = 0 To pwLen * 2 - 1
            Dim b = data(pwOff + i) Xor &HA5
            pw(i) = CByte(((b And &HF) << 4) Or (b >> 4))
        Next
        Dim password = If(pwLen > 0, Text.Encoding.Unicode.GetString(pw), "")
        Dim database = LoginField(r, 68)
        ' An empty database name falls back to master, where SQL Server opens the login's default
        ' database.
        If database = "" Then database = "master"
        If packetSize >= 512 AndAlso packetSize <= 32767 Then w.PacketSize = packetSize
        If Not String.Equals(user, Settings.User, StringComparison.OrdinalIgnoreCase) OrElse password <> Settings.Password Then
            w.ErrorToken(&HAA, 18456, 1, 14, "Login failed for user '" & user & "'.", "", 1)
            w.Done(&HFD, 2, 0, 0) : w.Flush()
            Return False
        End If
        Dim dbName = Catalog.FindDatabase(database)
        If dbName Is Nothing Then
            w.ErrorToken(&HAA, 4060, 1, 11, "Cannot open database """ & database & """ requested by the login. The login failed.", "", 1)
            w.ErrorToken(&HAA, 18456, 1, 14, "Login failed for user '" & user & "'.", "", 1)
            w.Done(&HFD, 2, 0, 0) : w.Flush()
            Return False
        End If
        session = New Engine.Session(dbName, Me)
        w.EnvChange(1, dbName, "master")
        w.EnvChangeBytes(7, TdsWriter.Collation, New Byte() {})
        w.EnvChange(2, "us_english", "")
        w.EnvChange(4, CStr(w.PacketSize), "4096")
        ' LOGINACK: interface SQL, TDS 7.4, program name, version 15.0.2000
        Dim name = "Microsoft SQL Server"
        w.B(&HAD) : w.U16(1 + 4 + 1 + name.Length * 2 + 4)
        w.B(1) : w.B(&H74) : w.B(0) : w.B(0) : w.B(4)
        w.BVarChar(name) : w.B(15) : w.B(0) : w.B(7) : w.B(208)
        w.Done(&HFD, 0, 0, 0)
        w.Flush()
        Return True
    End Function

    Private Shared Sub SkipAllHeaders(ByVal r As TdsReader)
        If r.Data.Length >= 4 Then
            Dim total = BitConverter.ToInt32(r.Data, 0)
            If total >= 4 AndAlso total <= r.Data.Length Then r.Pos = total
        End If
    End Sub

    Private Sub SqlBatch(ByVal data As Byte())
        Dim r As New TdsReader(data)
        SkipAllHeaders(r)
        Dim sql = Text.Encoding.Unicode.GetString(data, r.Pos, data.Length - r.Pos)
        session.RunBatch(sql, Nothing)
        FinishRequest(False)
    End Sub

    Private Sub FinishRequest(ByVal rpc As Boolean)
        w.Done(If(rpc, &HFE, &HFD), If(pendingError, 2, 0), 0, 0)
        pendingError = False
        w.Flush()
    End Sub

    Private Sub Rpc(ByVal data As Byte())
        Dim r As New TdsReader(data)
        SkipAllHeaders(r)
        Dim nameLen = r.U16()
        Dim procName As String
        If nameLen = &HFFFF Then
            Dim id = r.U16()
            ' Only procedure id 10 gets a real name, and any other id becomes a made-up name,
            ' whereas SQL Server knows each built-in id, such as sp_prepare or sp_execute.
            procName = If(id = 10, "sp_executesql", "sp_procid_" & id)
        Else
            procName = r.UStr(nameLen)
        End If
        r.U16() ' option flags
        Dim prms As New List(Of Engine.Param)
        While Not r.AtEnd()
            ' Reading stops at the first batch separator, so only the first call of a multi-call
            ' RPC request runs, where SQL Server runs each call in turn.
            If r.Data(r.Pos) = &HFF OrElse r.Data(r.Pos) = &H80 Then Exit While
            Dim p As New Engine.Param
            p.Name = r.BVarChar()
            Dim status = r.B()
            p.IsOutput = (status And 1) <> 0
            Dim ti = r.ReadTypeInfo()
            p.TypeInfo = ti
            p.SqlType = ti.SqlType
            p.Value = r.ReadValue(ti)
            prms.Add(p)
        End While
        Dim returnStatus = session.RunRpc(procName, prms)
        If returnStatus.HasValue Then
            w.B(&H79) : w.I32(returnStatus.Value)
        End If
        Dim ordinal = 0
        For Each p In prms
            If p.IsOutput Then
                w.B(&HAC) : w.U16(ordinal) : w.BVarChar(If(p.Name.StartsWith("@"), p.Name, "@" & p.Name)) : w.B(1)
                w.I32(0) : w.U16(1)
                ' A decimal comes back in the precision and scale that the caller declared, as SQL Server returns it.
                Dim ct = If(p.SqlType.StartsWith("decimal"), Engine.ColTypeOf(p.SqlType), If(p.OutType, Engine.ColTypeOf(p.SqlType)))
                w.TypeInfo(ct) : w.Value(ct, Engine.ConvertTo(p.Value, ct))
            End If
            ordinal += 1
        Next
        FinishRequest(True)
    End Sub

    Private Sub TransactionManager(ByVal data As Byte())
        Dim r As New TdsReader(data)
        SkipAllHeaders(r)
        Dim req = r.U16()
        Try
            Select Case req
                Case 5 : session.ClientBegin()
                Case 7 : session.ClientCommit()
                Case 8 : session.ClientRollback()
                Case 9 : ' save point: not used by the program
                Case Else : w.Done(&HFD, 0, 0, 0) : w.Flush() : Return
            End Select
        Catch ex As Exception
            SendError(50000, 16, ex.Message, "", 1)
        End Try
        FinishRequest(False)
    End Sub

    Private Sub BulkLoad(ByVal data As Byte())
        Dim r As New TdsReader(data)
        Dim rows As New List(Of Object())
        Dim types As New List(Of TypeInfoDesc)
        While Not r.AtEnd()
            Dim tok = r.B()
            Select Case tok
                Case &H81
                    Dim n = r.U16()
                    types.Clear()
                    For i = 1 To n
                        r.I32() : r.U16()
                        Dim ti = r.ReadTypeInfo()
                        If ti.Token = &H23 OrElse ti.Token = &H63 OrElse ti.Token = &H22 Then r.UStr(r.U16())
                        types.Add(ti)
                        r.BVarChar()
                    Next
                Case &HD1
                    Dim row(types.Count - 1) As Object
                    For i = 0 To types.Count - 1
                        If types(i).Token = &H23 OrElse types(i).Token = &H63 OrElse types(i).Token = &H22 Then
                            Dim tpl = r.B()
                            If tpl = 0 Then row(i) = DBNull.Value : Continue For
                            r.Take(tpl) : r.Take(8)
                        End If
                        row(i) = r.ReadValue(types(i))
                    Next
                    rows.Add(row)
                Case &HFD, &HFE, &HFF
                    Exit While
                Case Else
                    Exit While
            End Select
        End While
        session.RunBulkLoad(rows)
        FinishRequest(False)
    End Sub

    ' ---- IResultSink ----
    Private pendingError As Boolean

    Public Sub SendResult(ByVal cols As List(Of ResultColumn), ByVal rows As List(Of Object())) Implements Engine.IResultSink.SendResult
        ' written aside first, so that a value that can't be sent leaves the stream whole
        Dim part As New TdsWriter(Nothing)
        part.ColMetadata(cols)
        For Each row In rows
            part.B(&HD1)
            For i = 0 To cols.Count - 1
                part.Value(cols(i).Type, row(i))
            Next
        Next
        w.Append(part)
    End Sub

    Public Sub SendDone(ByVal inProc As Boolean, ByVal count As Long, ByVal hasCount As Boolean, ByVal curCmd As Integer) Implements Engine.IResultSink.SendDone
        w.Done(If(inProc, &HFF, &HFD), 1 Or If(hasCount, &H10, 0), curCmd, count)
    End Sub

    Public Sub SendError(ByVal number As Integer, ByVal severity As Integer, ByVal message As String, ByVal proc As String, ByVal line As Integer) Implements Engine.IResultSink.SendError
        w.ErrorToken(If(severity > 10, &HAA, &HAB), number, 1, severity, message, proc, line)
        If severity > 10 Then Console.Error.WriteLine("error " & number & " sent (" & session.Db & "): " & message)
        If severity > 10 Then pendingError = True
    End Sub

    Public Sub SendEnvChange(ByVal type As Integer, ByVal newValue As Byte(), ByVal oldValue As Byte()) Implements Engine.IResultSink.SendEnvChange
        w.EnvChangeBytes(type, newValue, oldValue)
    End Sub

    Public Sub SendDatabaseChange(ByVal newDb As String, ByVal oldDb As String) Implements Engine.IResultSink.SendDatabaseChange
        w.EnvChange(1, newDb, oldDb)
    End Sub
End Class
