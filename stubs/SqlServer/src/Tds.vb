' Part of the SQL Server stand-in: the TDS 7.x protocol as System.Data.SqlClient speaks it (PRELOGIN without
' encryption, LOGIN7 with a SQL login, SQL batches, RPC, transaction manager requests, attention, bulk load).
Imports System.IO
Imports System.Net.Sockets
Imports System.Numerics

''' <summary>Type of a result column or parameter as sent in TDS.</summary>
Public Class ColType
    Public Kind As String      ' int, bit, decimal, float, nvarchar, datetime, date, guid, varbinary
    Public Size As Integer     ' int: 1/2/4/8; float: 4/8; nvarchar: chars (-1 = max)
    Public Precision As Integer
    Public Scale As Integer
    Public Sub New(ByVal k As String, Optional ByVal size As Integer = 0, Optional ByVal p As Integer = 0, Optional ByVal s As Integer = 0)
        Kind = k : Me.Size = size : Precision = p : Scale = s
    End Sub
    Public Function SqlName() As String
        Select Case Kind
            Case "int" : Return If(Size = 8, "bigint", If(Size = 2, "smallint", If(Size = 1, "tinyint", "int")))
            Case "decimal" : Return "decimal(" & Precision & "," & Scale & ")"
            Case "float" : Return If(Size = 4, "real", "float")
            Case "nvarchar" : Return "nvarchar(" & If(Size < 0, "max", CStr(Size)) & ")"
            Case "guid" : Return "uniqueidentifier"
            Case "varbinary" : Return "varbinary(max)"
            Case Else : Return Kind
        End Select
    End Function
End Class

Public Class ResultColumn
    Public Name As String
    Public Type As ColType
    Public IsIdentity As Boolean
End Class

''' <summary>Writes one TDS message, split into packets.</summary>
Public Class TdsWriter
    Private ReadOnly buf As New MemoryStream()
    Private ReadOnly stream As Stream
    Public PacketSize As Integer = 4096
    Public MessageType As Byte = 4

    Public Sub New(ByVal s As Stream)
        stream = s
    End Sub
    Public Sub B(ByVal v As Byte)
        buf.WriteByte(v)
    End Sub
    Public Sub Bytes(ByVal v As Byte())
        buf.Write(v, 0, v.Length)
    End Sub
    Public Sub U16(ByVal v As Integer)
        B(CByte(v And &HFF)) : B(CByte((v >> 8) And &HFF))
    End Sub
    Public Sub I32(ByVal v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub I64(ByVal v As Long)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub UStr(ByVal s As String)
        Bytes(Text.Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub BVarChar(ByVal s As String)
        If s Is Nothing Then s = ""
        B(CByte(s.Length)) : UStr(s)
    End Sub
    Public Sub USVarChar(ByVal s As String)
        If s Is Nothing Then s = ""
        U16(s.Length) : UStr(s)
    End Sub
    Public Sub Append(ByVal other As TdsWriter)
        Bytes(other.buf.ToArray())
    End Sub
    Public ReadOnly Property Length As Long
        Get
            Return buf.Length
        End Get
    End Property

    ''' <summary>Sends what was written as one message of MessageType.</summary>
    Public Sub Flush()
        Dim data = buf.ToArray()
        buf.SetLength(0)
        Dim max = PacketSize - 8
        Dim pos = 0
        Dim id As Byte = 1
        Do
            Dim n = Math.Min(max, data.Length - pos)
            Dim last = (pos + n >= data.Length)
            Dim hdr(7) As Byte
            hdr(0) = MessageType
            hdr(1) = CByte(If(last, 1, 0))
            hdr(2) = CByte(((n + 8) >> 8) And &HFF) : hdr(3) = CByte((n + 8) And &HFF)
            hdr(4) = 0 : hdr(5) = 0 : hdr(6) = id : hdr(7) = 0
            Dim packet(n + 7) As Byte
            Array.Copy(hdr, packet, 8)
            Array.Copy(data, pos, packet, 8, n)
            stream.Write(packet, 0, packet.Length)
            pos += n
            id = CByte((id + 1) Mod 256)
            If last Then Exit Do
        Loop
        stream.Flush()
    End Sub

    ' ---- tokens ----
    Public Sub Done(ByVal token As Byte, ByVal status As Integer, ByVal curCmd As Integer, ByVal rows As Long)
        B(token) : U16(status) : U16(curCmd) : I64(rows)
    End Sub

    Public Sub ErrorToken(ByVal token As Byte, ByVal number As Integer, ByVal state As Integer, ByVal cls As Integer, ByVal msg As String, ByVal proc As String, ByVal line As Integer)
        Dim body As New TdsWriter(Nothing)
        body.I32(number) : body.B(CByte(state)) : body.B(CByte(cls))
        ' The server-name field of every error or info token is the same fixed text, where SQL
        ' Server sends its own instance name.
        body.USVarChar(msg) : body.BVarChar("SQLSTANDIN") : body.BVarChar(If(proc, "")) : body.I32(line)
        Dim data = body.buf.ToArray()
        B(token) : U16(data.Length) : Bytes(data)
    End Sub

    Public Sub EnvChange(ByVal type As Integer, ByVal newValue As String, ByVal oldValue As String)
        Dim body As New TdsWriter(Nothing)
        body.B(CByte(type)) : body.BVarChar(newValue) : body.BVarChar(oldValue)
        Dim data = body.buf.ToArray()
        B(&HE3) : U16(data.Length) : Bytes(data)
    End Sub

    Public Sub EnvChangeBytes(ByVal type As Integer, ByVal newValue As Byte(), ByVal oldValue As Byte())
        B(&HE3) : U16(1 + 1 + newValue.Length + 1 + oldValue.Length) : B(CByte(type))
        B(CByte(newValue.Length)) : Bytes(newValue) : B(CByte(oldValue.Length)) : Bytes(oldValue)
    End Sub

    ''' <summary>
    ''' Every nvarchar type info carries these same fixed collation bytes, where SQL Server sends
    ''' the collation of each column.
    ''' </summary>
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Sub TypeInfo(ByVal t As ColType)
        Select Case t.Kind
            Case "int" : B(&H26) : B(CByte(t.Size))
            Case "bit" : B(&H68) : B(1)
            ' The decimal length byte is always 17 whatever the precision, and Value always writes
            ' 17 bytes, while SQL Server sends 5, 9, 13 or 17 depending on precision.
            Case "decimal" : B(&H6A) : B(17) : B(CByte(t.Precision)) : B(CByte(t.Scale))
            Case "float" : B(&H6D) : B(CByte(t.Size))
            Case "datetime" : B(&H6F) : B(8)
            Case "date" : B(&H28)
            Case "guid" : B(&H24) : B(16)
            ' varbinary always goes out in the max (PLP) form with no declared length, where SQL
            ' Server sends a varbinary(n) column with its length.
            Case "varbinary" : B(&HA5) : U16(&HFFFF)
            Case Else
                B(&HE7)
                If t.Size < 0 OrElse t.Size > 4000 Then U16(&HFFFF) Else U16(Math.Max(1, t.Size) * 2)
                Bytes(Collation)
        End Select
    End Sub

    Public Sub ColMetadata(ByVal cols As List(Of ResultColumn))
        B(&H81) : U16(cols.Count)
        For Each c In cols
            ' Every column is flagged nullable whatever its definition, while SQL Server clears
            ' that flag for NOT NULL columns.
            I32(0) : U16(If(c.IsIdentity, &H11, 1)) ' user type, flags: nullable, identity
            TypeInfo(c.Type)
            BVarChar(c.Name)
        Next
    End Sub

    Private Shared ReadOnly Epoch1900 As New DateTime(1900, 1, 1)

    Public Sub Value(ByVal t As ColType, ByVal v As Object)
        Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
        Select Case t.Kind
            Case "int"
                If isNull Then B(0) : Return
                B(CByte(t.Size))
                Dim l = Convert.ToInt64(v)
                Select Case t.Size
                    Case 1 : B(CByte(l))
                    Case 2 : U16(CInt(l) And &HFFFF)
                    Case 4 : I32(CInt(l))
                    Case Else : I64(l)
                End Select
            Case "bit"
                If isNull Then B(0) : Return
                B(1) : B(CByte(If(Convert.ToBoolean(v), 1, 0)))
            Case "decimal"
                If isNull Then B(0) : Return
                Dim d = Convert.ToDecimal(v)
                B(17) : B(CByte(If(d < 0, 0, 1)))
                Dim m = ScaledInteger(Math.Abs(d), t.Scale)
                Dim raw = m.ToByteArray()
                Dim sixteen(15) As Byte
                Array.Copy(raw, sixteen, Math.Min(16, raw.Length))
                Bytes(sixteen)
            Case "float"
                If isNull Then B(0) : Return
                If t.Size = 4 Then
                    B(4) : Bytes(BitConverter.GetBytes(Convert.ToSingle(v)))
                Else
                    B(8) : Bytes(BitConverter.GetBytes(Convert.ToDouble(v)))
                End If
            Case "datetime"
                If isNull Then B(0) : Return
                Dim d = Convert.ToDateTime(v)
                ' Dates before 1900 are raised to 1900-01-01, whereas SQL Server datetime holds
                ' dates back to 1753 as negative day counts.
                If d < Epoch1900 Then d = Epoch1900
                B(8)
                Dim days = CInt((d.Date - Epoch1900).TotalDays)
                Dim ticks = CLng(Math.Round((d - d.Date).TotalMilliseconds * 0.3))
                I32(days) : I32(CInt(ticks))
            Case "date"
                If isNull Then B(0) : Return
                Dim d = Convert.ToDateTime(v)
                Dim days = CInt((d.Date - DateTime.MinValue).TotalDays)
                B(3) : B(CByte(days And &HFF)) : B(CByte((days >> 8) And &HFF)) : B(CByte((days >> 16) And &HFF))
            Case "guid"
                If isNull Then B(0) : Return
                B(16) : Bytes(CType(v, Guid).ToByteArray())
            Case "varbinary"
                If isNull Then I64(-1) : Return
                Dim data = CType(v, Byte())
                I64(data.Length)
                If data.Length > 0 Then I32(data.Length) : Bytes(data)
                I32(0)
            Case Else
                If t.Size < 0 OrElse t.Size > 4000 Then
                    If isNull Then I64(-1) : Return
                    Dim data = Text.Encoding.Unicode.GetBytes(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))
                    I64(data.Length)
                    If data.Length > 0 Then I32(data.Length) : Bytes(data)
                    I32(0)
                Else
                    If isNull Then U16(&HFFFF) : Return
                    Dim data = Text.Encoding.Unicode.GetBytes(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))
                    U16(data.Length) : Bytes(data)
                End If
        End Select
    End Sub

    Public Shared Function ScaledInteger(ByVal d As Decimal, ByVal scale As Integer) As BigInteger
        Dim bits = Decimal.GetBits(d)
        Dim mant As New BigInteger(CLng(bits(0)) And &HFFFFFFFFL)
        mant += New BigInteger(CLng(bits(1)) And &HFFFFFFFFL) << 32
        mant += New BigInteger(CLng(bits(2)) And &HFFFFFFFFL) << 64
        Dim sc = (bits(3) >> 16) And &HFF
        If sc < scale Then
            mant *= BigInteger.Pow(10, scale - sc)
        ElseIf sc > scale Then
            Dim div = BigInteger.Pow(10, sc - scale)
            Dim remd As BigInteger
            mant = BigInteger.DivRem(mant, div, remd)
            If remd * 2 >= div Then mant += 1
        End If
        Return mant
    End Function
End Class

''' <summary>Reads the fields of one received TDS message.</summary>
Public Class TdsReader
    Public Data As Byte()
    Public Pos As Integer
    Public Sub New(ByVal d As Byte())
        Data = d
    End Sub
    Public Function B() As Byte
        Pos += 1 : Return Data(Pos - 1)
    End Function
    Public Function U16() As Integer
        Pos += 2 : Return Data(Pos - 2) Or (CInt(Data(Pos - 1)) << 8)
    End Function
    Public Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(Data, Pos - 4)
    End Function
    Public Function I64() As Long
        Pos += 8 : Return BitConverter.ToInt64(Data, Pos - 8)
    End Function
    Public Function Take(ByVal n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(Data, Pos, r, 0, n)
        Pos += n
        Return r
    End Function
    Public Function UStr(ByVal chars As Integer) As String
        Dim s = Text.Encoding.Unicode.GetString(Data, Pos, chars * 2)
        Pos += chars * 2
        Return s
    End Function
    Public Function BVarChar() As String
        Return UStr(B())
    End Function
    Public Function AtEnd() As Boolean
        Return Pos >= Data.Length
    End Function

    Private Shared ReadOnly Epoch1900 As New DateTime(1900, 1, 1)

    ''' <summary>Reads a TYPE_INFO; returns the T-SQL type name and the reader state needed for the value.</summary>
    Public Function ReadTypeInfo() As TypeInfoDesc
        Dim t As New TypeInfoDesc With {.Token = B()}
        Select Case t.Token
            Case &H30 : t.Len = 1 : t.SqlType = "tinyint" : t.Fixed = True
            Case &H32 : t.Len = 1 : t.SqlType = "bit" : t.Fixed = True
            Case &H34 : t.Len = 2 : t.SqlType = "smallint" : t.Fixed = True
            Case &H38 : t.Len = 4 : t.SqlType = "int" : t.Fixed = True
            Case &H7F : t.Len = 8 : t.SqlType = "bigint" : t.Fixed = True
            Case &H3B : t.Len = 4 : t.SqlType = "real" : t.Fixed = True
            Case &H3E : t.Len = 8 : t.SqlType = "float" : t.Fixed = True
            Case &H3D : t.Len = 8 : t.SqlType = "datetime" : t.Fixed = True
            Case &H3A : t.Len = 4 : t.SqlType = "smalldatetime" : t.Fixed = True
            Case &H3C : t.Len = 8 : t.SqlType = "money" : t.Fixed = True
            Case &H7A : t.Len = 4 : t.SqlType = "smallmoney" : t.Fixed = True
            Case &H1F : t.Len = 0 : t.SqlType = "int" : t.Fixed = True
            Case &H26
                t.Len = B() : t.SqlType = If(t.Len = 8, "bigint", If(t.Len = 2, "smallint", If(t.Len = 1, "tinyint", "int")))
            Case &H68 : t.Len = B() : t.SqlType = "bit"
            Case &H6A, &H6C, &H37, &H3F
                t.Len = B() : t.Precision = B() : t.Scale = B() : t.SqlType = "decimal(" & t.Precision & "," & t.Scale & ")"
            Case &H6D : t.Len = B() : t.SqlType = If(t.Len = 4, "real", "float")
            Case &H6E : t.Len = B() : t.SqlType = "money"
            Case &H6F : t.Len = B() : t.SqlType = "datetime"
            Case &H24 : t.Len = B() : t.SqlType = "uniqueidentifier"
            Case &H28 : t.SqlType = "date"
            Case &H29, &H2A, &H2B
                ' datetimeoffset (0x2B) is named datetime2 here, and ReadValue drops its two-byte
                ' offset and returns the stored UTC time as a DateTime, where SQL Server keeps the
                ' offset.
                t.Scale = B() : t.SqlType = If(t.Token = &H29, "time", "datetime2")
            Case &HE7, &HEF, &HA7, &HAF
                t.Len = U16() : Take(5)
                t.Plp = (t.Len = &HFFFF)
                t.SqlType = If(t.Token = &HE7 OrElse t.Token = &HEF, "nvarchar", "varchar") & "(" & If(t.Plp, "max", CStr(If(t.Token = &HE7 OrElse t.Token = &HEF, t.Len \ 2, t.Len))) & ")"
            Case &HA5, &HAD
                t.Len = U16() : t.Plp = (t.Len = &HFFFF) : t.SqlType = "varbinary(max)"
            Case &H23, &H63
                t.Len = I32() : Take(5) : t.SqlType = If(t.Token = &H63, "nvarchar(max)", "varchar(max)")
            Case &H22
                t.Len = I32() : t.SqlType = "varbinary(max)"
            Case &HF1
                ' xml (0xF1) is read as nvarchar(max) text with its schema information skipped,
                ' whereas SQL Server keeps it as xml.
                If B() <> 0 Then BVarChar() : BVarChar() : UStr(U16())
                t.Plp = True : t.SqlType = "nvarchar(max)"
            Case Else
                ' Types not listed here, such as sql_variant, UDT or table-valued parameters, end
                ' up here, where SQL Server accepts them.
                Throw New NotSupportedException("TDS type 0x" & t.Token.ToString("X2") & " is not supported by the stand-in")
        End Select
        Return t
    End Function

    Public Function ReadValue(ByVal t As TypeInfoDesc) As Object
        Dim len As Integer
        If t.Plp Then
            Dim total = I64()
            If total = -1 Then Return DBNull.Value
            Dim ms As New MemoryStream()
            Do
                Dim n = I32()
                If n = 0 Then Exit Do
                ms.Write(Data, Pos, n) : Pos += n
            Loop
            Return Decode(t, ms.ToArray())
        End If
        Select Case t.Token
            Case &H23, &H63, &H22
                len = I32()
                If len = -1 Then Return DBNull.Value
                Return Decode(t, Take(len))
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                len = U16()
                If len = &HFFFF Then Return DBNull.Value
                Return Decode(t, Take(len))
            Case &H28
                len = B()
                If len = 0 Then Return DBNull.Value
                Dim d = Take(len)
                Return DateTime.MinValue.AddDays(d(0) Or (CInt(d(1)) << 8) Or (CInt(d(2)) << 16))
            Case &H29, &H2A, &H2B
                len = B()
                If len = 0 Then Return DBNull.Value
                Dim d = Take(len)
                Dim timeLen = If(t.Scale <= 2, 3, If(t.Scale <= 4, 4, 5))
                Dim ticks As Long = 0
                For i = timeLen - 1 To 0 Step -1
                    ticks = (ticks << 8) Or d(i)
                Next
                ticks *= CLng(Math.Pow(10, 7 - t.Scale))
                If t.Token = &H29 Then Return New TimeSpan(ticks)
                Dim days = d(timeLen) Or (CInt(d(timeLen + 1)) << 8) Or (CInt(d(timeLen + 2)) << 16)
                Return DateTime.MinValue.AddDays(days).AddTicks(ticks)
            Case Else
                If t.Fixed Then
                    len = t.Len
                Else
                    len = B()
                End If
                If len = 0 Then Return DBNull.Value
                Return Decode(t, Take(len))
        End Select
    End Function

    Private Function Decode(ByVal t As TypeInfoDesc, ByVal d As Byte()) As Object
        Select Case t.Token
            Case &H30, &H32, &H34, &H38, &H7F, &H26
                Select Case d.Length
                    Case 1 : Return If(t.SqlType = "bit", CObj(d(0) <> 0), CObj(CInt(d(0))))
                    Case 2 : Return CInt(BitConverter.ToInt16(d, 0))
                    Case 4 : Return BitConverter.ToInt32(d, 0)
                    Case Else : Return BitConverter.ToInt64(d, 0)
                End Select
            Case &H68 : Return d(0) <> 0
            Case &H3B, &H3E, &H6D
                Return If(d.Length = 4, CDbl(BitConverter.ToSingle(d, 0)), BitConverter.ToDouble(d, 0))
            Case &H6A, &H6C, &H37, &H3F
                Dim mag As New BigInteger(d.Skip(1).Concat(New Byte() {0}).ToArray())
                Dim v = CDec(mag) / CDec(Math.Pow(10, t.Scale))
                Return If(d(0) = 0, -v, v)
            Case &H3C, &H7A, &H6E
                Dim raw As Long
                If d.Length = 4 Then
                    raw = BitConverter.ToInt32(d, 0)
                Else
                    raw = (CLng(BitConverter.ToInt32(d, 0)) << 32) Or CLng(BitConverter.ToUInt32(d, 4))
                End If
                Return CDec(raw) / 10000D
            Case &H3D, &H3A, &H6F
                If d.Length = 4 Then
                    Return Epoch1900.AddDays(BitConverter.ToUInt16(d, 0)).AddMinutes(BitConverter.ToUInt16(d, 2))
                End If
                Return Epoch1900.AddDays(BitConverter.ToInt32(d, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(d, 4) / 0.3))
            Case &H24 : Return New Guid(d)
            Case &HE7, &HEF, &H63, &HF1 : Return Text.Encoding.Unicode.GetString(d)
            ' varchar text is always decoded as Latin-1, whereas SQL Server uses the code page of
            ' the collation that was sent.
            Case &HA7, &HAF, &H23 : Return Text.Encoding.Latin1.GetString(d)
            Case Else : Return d
        End Select
    End Function
End Class

Public Class TypeInfoDesc
    Public Token As Byte
    Public Len As Integer
    Public Precision As Integer
    Public Scale As Integer
    Public Plp As Boolean
    Public Fixed As Boolean
    Public SqlType As String
End Class
