' Part of the SQL Server stand-in: runs T-SQL batches and stored procedures. Control of flow (variables, IF,
' WHILE, cursors, TRY/CATCH, RETURN, transactions) runs here; each query goes to PostgreSQL, translated.
Imports System.IO
Imports System.Globalization
Imports Microsoft.SqlServer.TransactSql.ScriptDom
Imports Npgsql

Partial Public Class Engine

    ''' <summary>
    ''' Maps T-SQL type names, parsed type references and CLR values to ColType kinds, with nvarchar
    ''' for any name it does not know. ConvertTo converts values as an assignment would, turning
    ''' format, overflow and cast failures into TsqlException 245. Output leaves through
    ''' IResultSink: NullSink drops everything but errors above severity 10, and CaptureSink also
    ''' keeps result rows without their columns.
    ''' </summary>
    Public Interface IResultSink
        Sub SendResult(ByVal cols As List(Of ResultColumn), ByVal rows As List(Of Object()))
        Sub SendDone(ByVal inProc As Boolean, ByVal count As Long, ByVal hasCount As Boolean, ByVal curCmd As Integer)
        Sub SendError(ByVal number As Integer, ByVal severity As Integer, ByVal message As String, ByVal proc As String, ByVal line As Integer)
        Sub SendEnvChange(ByVal type As Integer, ByVal newValue As Byte(), ByVal oldValue As Byte())
        Sub SendDatabaseChange(ByVal newDb As String, ByVal oldDb As String)
    End Interface

    ''' <summary>Drops results (attach from the command line); errors are thrown by the caller.</summary>
    Public Class NullSink
        Implements IResultSink
        Public Errors As New List(Of String)
        Public Sub SendResult(ByVal cols As List(Of ResultColumn), ByVal rows As List(Of Object())) Implements IResultSink.SendResult
        End Sub
        Public Sub SendDone(ByVal inProc As Boolean, ByVal count As Long, ByVal hasCount As Boolean, ByVal curCmd As Integer) Implements IResultSink.SendDone
        End Sub
        Public Sub SendError(ByVal number As Integer, ByVal severity As Integer, ByVal message As String, ByVal proc As String, ByVal line As Integer) Implements IResultSink.SendError
            If severity > 10 Then Errors.Add(message)
        End Sub
        Public Sub SendEnvChange(ByVal type As Integer, ByVal newValue As Byte(), ByVal oldValue As Byte()) Implements IResultSink.SendEnvChange
        End Sub
        Public Sub SendDatabaseChange(ByVal newDb As String, ByVal oldDb As String) Implements IResultSink.SendDatabaseChange
        End Sub
    End Class

    ''' <summary>Keeps the result sets of INSERT ... EXEC.</summary>
    Public Class CaptureSink
        Inherits NullSink
        Implements IResultSink
        Public Rows As New List(Of Object())
        Public Overloads Sub SendResult(ByVal cols As List(Of ResultColumn), ByVal rows As List(Of Object())) Implements IResultSink.SendResult
            Me.Rows.AddRange(rows)
        End Sub
    End Class

    Public Class Variable
        Public Type As ColType
        Public Value As Object
        Public Sub New(ByVal t As ColType, ByVal v As Object)
            Type = t : Value = v
        End Sub
    End Class

    Public Class Param
        Public Name As String
        Public SqlType As String
        Public Value As Object
        Public IsOutput As Boolean
        Public TypeInfo As TypeInfoDesc
        Public OutType As ColType
    End Class

    Public Enum Flow
        Normal
        Break
        [Continue]
        [Return]
    End Enum

    ' ---------- values and types ----------

    Public Shared Function ColTypeOf(ByVal sqlType As String) As ColType
        Dim s = sqlType.Trim().ToLowerInvariant()
        Dim name = s, prms As New List(Of String)
        Dim k = s.IndexOf("("c)
        If k > 0 Then
            name = s.Substring(0, k).Trim()
            prms = s.Substring(k + 1).TrimEnd(")"c).Split(","c).Select(Function(x) x.Trim()).ToList()
        End If
        Return ColTypeOfName(name, prms)
    End Function

    Public Shared Function ColTypeOfName(ByVal name As String, ByVal prms As List(Of String)) As ColType
        Select Case name
            Case "int", "integer" : Return New ColType("int", 4)
            Case "bigint" : Return New ColType("int", 8)
            Case "smallint" : Return New ColType("int", 2)
            Case "tinyint" : Return New ColType("int", 1)
            Case "bit", "boolean" : Return New ColType("bit")
            Case "decimal", "numeric"
                Return New ColType("decimal", 0, If(prms.Count > 0, CInt(prms(0)), 18), If(prms.Count > 1, CInt(prms(1)), 0))
            Case "money" : Return New ColType("decimal", 0, 19, 4)
            Case "smallmoney" : Return New ColType("decimal", 0, 10, 4)
            ' Any float(n) becomes an 8-byte float here because the size argument is never read,
            ' whereas SQL Server makes float(1) to float(24) a 4-byte real.
            Case "float", "double precision" : Return New ColType("float", 8)
            Case "real" : Return New ColType("float", 4)
            ' timestamp becomes a date and time here, whereas in SQL Server timestamp is the
            ' binary rowversion type.
            Case "datetime", "smalldatetime", "datetime2", "date", "timestamp" : Return New ColType("datetime")
            Case "uniqueidentifier", "uuid" : Return New ColType("guid")
            Case "varbinary", "binary", "image", "bytea" : Return New ColType("varbinary")
            Case Else
                Dim n = 4000
                If prms.Count > 0 Then n = If(prms(0) = "max", -1, CInt(Val(prms(0))))
                If name = "text" OrElse name = "ntext" Then n = -1
                Return New ColType("nvarchar", n)
        End Select
    End Function

    Public Shared Function ColTypeOfRef(ByVal dt As DataTypeReference, ByVal s As Session) As ColType
        Dim name = dt.Name.BaseIdentifier.Value.ToLowerInvariant()
        Dim prms As New List(Of String)
        If TypeOf dt Is ParameterizedDataTypeReference Then
            For Each p In CType(dt, ParameterizedDataTypeReference).Parameters
                prms.Add(If(TypeOf p Is MaxLiteral, "max", p.Value))
            Next
        End If
        If TypeOf dt Is UserDataTypeReference AndAlso s IsNot Nothing Then
            Dim def = s.AliasTypeDefinition(name)
            If def IsNot Nothing Then Return ColTypeOf(def)
        End If
        Return ColTypeOfName(name, prms)
    End Function

    Public Shared Function ColTypeOfValue(ByVal v As Object) As ColType
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return New ColType("nvarchar", 4000)
        If TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then Return New ColType("int", 4)
        If TypeOf v Is Long Then Return New ColType("int", 8)
        If TypeOf v Is Boolean Then Return New ColType("bit")
        If TypeOf v Is Decimal Then Return New ColType("decimal", 0, 38, 10)
        If TypeOf v Is Double OrElse TypeOf v Is Single Then Return New ColType("float", 8)
        If TypeOf v Is DateTime Then Return New ColType("datetime")
        If TypeOf v Is Guid Then Return New ColType("guid")
        If TypeOf v Is Byte() Then Return New ColType("varbinary")
        Return New ColType("nvarchar", 4000)
    End Function

    Public Shared Function TextOf(ByVal v As Object) As String
        If TypeOf v Is Decimal AndAlso CDec(v) = Math.Truncate(CDec(v)) Then Return Math.Truncate(CDec(v)).ToString(CultureInfo.InvariantCulture)
        If TypeOf v Is DateTime Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        If TypeOf v Is Byte() Then Return "\x" & BitConverter.ToString(CType(v, Byte())).Replace("-", "")
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Converts a value to a T-SQL type as an assignment would (error 245/8114 when it can't).</summary>
    Public Shared Function ConvertTo(ByVal v As Object, ByVal t As ColType) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
        Try
            Select Case t.Kind
                Case "int"
                    If TypeOf v Is String Then
                        Dim s = CStr(v).Trim()
                        If s = "" Then Return 0
                        Return If(t.Size = 8, CObj(Long.Parse(s, CultureInfo.InvariantCulture)), CObj(Integer.Parse(s, CultureInfo.InvariantCulture)))
                    End If
                    If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
                    If TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single Then v = Math.Truncate(Convert.ToDecimal(v))
                    Return If(t.Size = 8, CObj(Convert.ToInt64(v)), CObj(Convert.ToInt32(v)))
                Case "bit"
                    If TypeOf v Is String Then
                        Dim s = CStr(v).Trim().ToLowerInvariant()
                        ' A string that is neither true, false nor numeric gives False here, so
                        ' 'yes' converts to 0 where SQL Server raises a conversion error; Val also
                        ' reads '2abc' as 2, giving True.
                        Return s = "true" OrElse (s <> "false" AndAlso s <> "" AndAlso Val(s) <> 0)
                    End If
                    Return Convert.ToDecimal(v) <> 0
                Case "decimal"
                    Dim d As Decimal
                    If TypeOf v Is String Then d = Decimal.Parse(CStr(v).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture) Else d = Convert.ToDecimal(v)
                    d = Math.Round(d, Math.Min(t.Scale, 28), MidpointRounding.AwayFromZero)
                    If t.Precision > t.Scale AndAlso t.Precision - t.Scale < 29 AndAlso Math.Abs(Math.Truncate(d)) >= CDec(10 ^ (t.Precision - t.Scale)) Then
                        Throw New TsqlException(8115, 16, "Arithmetic overflow error converting numeric to data type numeric.")
                    End If
                    Return d
                Case "float"
                    If TypeOf v Is String Then Return Double.Parse(CStr(v), CultureInfo.InvariantCulture)
                    Return Convert.ToDouble(v)
                Case "datetime"
                    If TypeOf v Is String Then Return DateTime.Parse(CStr(v), CultureInfo.InvariantCulture)
                    Return Convert.ToDateTime(v)
                Case "guid"
                    If TypeOf v Is String Then Return Guid.Parse(CStr(v))
                    Return v
                Case "varbinary"
                    Return v
                Case Else
                    Dim s As String
                    If TypeOf v Is DateTime Then
                        ' The day comes unpadded, as in 'Jan 1 2024 9:05AM', whereas SQL Server's
                        ' default style pads the day to two characters with a space.
                        s = CDate(v).ToString("MMM d yyyy h:mmtt", CultureInfo.InvariantCulture)
                    ElseIf TypeOf v Is Boolean Then
                        s = If(CBool(v), "1", "0")
                    Else
                        s = Convert.ToString(v, CultureInfo.InvariantCulture)
                    End If
                    If t.Size > 0 AndAlso s.Length > t.Size Then s = s.Substring(0, t.Size)
                    Return s
            End Select
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException OrElse TypeOf ex Is InvalidCastException
            Throw New TsqlException(245, 16, "Conversion failed when converting the value '" & TextOf(v) & "' to data type " & t.SqlName() & ".")
        End Try
    End Function
End Class
