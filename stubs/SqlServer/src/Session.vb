' Part of the SQL Server stand-in: one client's session: its PostgreSQL connection, options, transaction,
' cursors, and the statements it runs.
Imports System.IO
Imports System.Globalization
Imports Microsoft.SqlServer.TransactSql.ScriptDom
Imports Npgsql

Partial Public Class Engine

    Public Class Cursor
        Public Query As SelectStatement
        Public Rows As List(Of Object())
        Public Position As Integer
        Public Frame As Frame
    End Class

    ''' <summary>Variables of a batch or of one procedure call.</summary>
    Public Class Frame
        Implements IVariableScope
        Public ReadOnly Session As Session
        Public ReadOnly ProcName As String
        Public Vars As New Dictionary(Of String, Variable)(StringComparer.OrdinalIgnoreCase)
        Public TableVars As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Public TempTables As New List(Of String)
        Public ReturnValue As Integer
        Public ErrorInfo As TsqlException
        Public ErrorLine As Integer

        Public Sub New(ByVal s As Session, ByVal procName As String)
            Session = s
            Me.ProcName = procName
        End Sub

        Public ReadOnly Property InProc As Boolean
            Get
                Return ProcName IsNot Nothing
            End Get
        End Property

        Public Function GetVariable(ByVal name As String) As Variable Implements IVariableScope.GetVariable
            Dim v As Variable = Nothing
            If Vars.TryGetValue(name, v) Then Return v
            Return Nothing
        End Function

        Public Function TableVariable(ByVal name As String) As String Implements IVariableScope.TableVariable
            Dim t As String = Nothing
            If TableVars.TryGetValue(name, t) Then Return t
            Return Nothing
        End Function

        Public Function IsBitColumn(ByVal name As String) As Boolean Implements IVariableScope.IsBitColumn
            Dim cols = Catalog.AllTables(Session.Conn, Session.Db).SelectMany(Function(t) t.Columns).Where(Function(c) c.PgName = name.ToLowerInvariant()).ToList()
            Return cols.Count > 0 AndAlso cols.All(Function(c) c.PgType = "boolean")
        End Function

        Public Function IsIntColumn(ByVal name As String) As Boolean Implements IVariableScope.IsIntColumn
            Dim cols = Catalog.AllTables(Session.Conn, Session.Db).SelectMany(Function(t) t.Columns).Where(Function(c) c.PgName = name.ToLowerInvariant()).ToList()
            Return cols.Count > 0 AndAlso cols.All(Function(c) c.PgType = "integer" OrElse c.PgType = "smallint" OrElse c.PgType = "bigint")
        End Function

        Public Function GlobalValue(ByVal name As String) As Object Implements IVariableScope.GlobalValue
            Select Case name.ToUpperInvariant()
                Case "@@ROWCOUNT" : Return Session.RowCount
                Case "@@ERROR" : Return Session.LastError
                ' Both names return the same last identity value here. In SQL Server, @@IDENTITY
                ' also sees identity values made by triggers in other scopes, while SCOPE_IDENTITY
                ' does not.
                Case "@@IDENTITY", "SCOPE_IDENTITY" : Return If(Session.LastIdentity.HasValue, CObj(CDec(Session.LastIdentity.Value)), DBNull.Value)
                Case "@@FETCH_STATUS" : Return Session.FetchStatus
                Case "@@TRANCOUNT" : Return Session.TranCount
                ' These are fixed values: every session has @@SPID 51, and the server name and
                ' version text never change. SQL Server gives each session its own id and reports
                ' its real instance name and version.
                Case "@@SPID" : Return 51
                Case "@@SERVERNAME" : Return "SQLSTANDIN"
                Case "@@VERSION" : Return "Microsoft SQL Server stand-in on PostgreSQL"
                Case "ERROR_MESSAGE" : Return If(ErrorInfo Is Nothing, DBNull.Value, CObj(ErrorInfo.Message))
                Case "ERROR_NUMBER" : Return If(ErrorInfo Is Nothing, DBNull.Value, CObj(ErrorInfo.Number))
                Case "ERROR_SEVERITY" : Return If(ErrorInfo Is Nothing, DBNull.Value, CObj(ErrorInfo.Severity))
                Case "ERROR_STATE" : Return If(ErrorInfo Is Nothing, DBNull.Value, CObj(ErrorInfo.State))
                Case "ERROR_LINE" : Return If(ErrorInfo Is Nothing, DBNull.Value, CObj(ErrorLine))
                Case "ERROR_PROCEDURE" : Return If(ErrorInfo Is Nothing OrElse ProcName Is Nothing, DBNull.Value, CObj(ProcName))
            End Select
            Throw New TsqlException(137, 15, "Must declare the scalar variable """ & name & """.")
        End Function
    End Class

    Public Class QueryResult
        Public Sets As New List(Of Tuple(Of List(Of ResultColumn), List(Of Object())))
        Public Affected As Integer
    End Class

    Partial Public Class Session
        Public Db As String
        Public Conn As NpgsqlConnection
        Public Sink As IResultSink
        Public NoCount As Boolean
        Public FmtOnly As Boolean
        Public TranCount As Integer
        Public RowCount As Integer
        Public LastError As Integer
        Public LastIdentity As Long?
        Public FetchStatus As Integer = -1
        Public IdentityInsert As String
        Public Cursors As New Dictionary(Of String, Cursor)(StringComparer.OrdinalIgnoreCase)
        Public BulkTarget As TableInfo
        Public BulkColumns As List(Of String)
        Public SavePoints As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Public TryDepth As Integer
        Private tranId As Long
        Private Shared tranCounter As Long
        Private tvCounter As Integer

        Public Sub New(ByVal db As String, ByVal sink As IResultSink)
            Me.Db = db
            Me.Sink = sink
            Open(db)
        End Sub

        Public Sub Open(ByVal db As String)
            If Conn IsNot Nothing Then Conn.Dispose()
            Conn = New NpgsqlConnection(Settings.PgConnectionString(db) & ";Search Path=public,tsql_sys")
            Conn.Open()
            Catalog.UpdateCatalog(Conn)
            Me.Db = db
        End Sub

        Public Sub Close()
            If Conn IsNot Nothing Then Conn.Dispose()
            Conn = Nothing
        End Sub

        ''' <summary>sp_reset_connection: a pooled connection starts anew.</summary>
        Public Sub Reset()
            If TranCount > 0 Then
                Try
                    PgExec("ROLLBACK")
                Catch
                End Try
                TranCount = 0
            End If
            Try
                PgExec("DISCARD ALL")
            Catch
            End Try
            NoCount = False : FmtOnly = False : IdentityInsert = Nothing : Cursors.Clear()
            LastIdentity = Nothing : RowCount = 0 : LastError = 0
        End Sub

        Public Sub PgExec(ByVal sql As String)
            Using cmd As New NpgsqlCommand(sql, Conn)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        ' ---------- transactions ----------

        Private Function TranBytes(ByVal id As Long) As Byte()
            Return BitConverter.GetBytes(id)
        End Function

        Public Sub BeginTran()
            If TranCount = 0 Then
                PgExec("BEGIN")
                tranId = Threading.Interlocked.Increment(tranCounter)
                Sink.SendEnvChange(8, TranBytes(tranId), New Byte() {})
            End If
            TranCount += 1
        End Sub

        Public Sub CommitTran()
            If TranCount = 0 Then Throw New TsqlException(3902, 16, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
            TranCount -= 1
            If TranCount = 0 Then
                PgExec("COMMIT")
                Sink.SendEnvChange(9, New Byte() {}, TranBytes(tranId))
            End If
        End Sub

        Public Sub RollbackTran()
            If TranCount = 0 Then Throw New TsqlException(3903, 16, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
            PgExec("ROLLBACK")
            TranCount = 0
            Sink.SendEnvChange(10, New Byte() {}, TranBytes(tranId))
        End Sub

        Public Sub ClientBegin()
            BeginTran()
        End Sub
        Public Sub ClientCommit()
            If TranCount > 0 Then
                TranCount = 1
                CommitTran()
            End If
        End Sub
        Public Sub ClientRollback()
            If TranCount > 0 Then RollbackTran()
        End Sub

        ' ---------- running queries on PostgreSQL ----------

        ''' <summary>Runs translated SQL; inside a transaction a failed statement is undone alone, as SQL Server does.</summary>
        Public Function RunPg(ByVal tr As Translation, Optional ByVal wantRows As Boolean = True) As QueryResult
            Dim sp As String = Nothing
            If TranCount > 0 Then
                sp = "tsql_sp"
                PgExec("SAVEPOINT " & sp)
            End If
            Try
                Dim res As New QueryResult
                Catalog.AllTables(Conn, Db) ' loaded before the reader is open: the spelling of result columns comes from it
                Using cmd As New NpgsqlCommand(tr.Sql, Conn)
                    For Each p In tr.Params
                        cmd.Parameters.Add(p)
                    Next
                    Using rdr = cmd.ExecuteReader()
                        Do
                            If rdr.FieldCount > 0 Then res.Sets.Add(ReadSet(rdr, tr, wantRows))
                        Loop While rdr.NextResult()
                        res.Affected = rdr.RecordsAffected
                    End Using
                End Using
                If sp IsNot Nothing Then PgExec("RELEASE SAVEPOINT " & sp)
                Return res
            Catch ex As PostgresException
                If sp IsNot Nothing Then PgExec("ROLLBACK TO SAVEPOINT " & sp)
                Throw MapError(ex)
            End Try
        End Function

        Public Function MapError(ByVal ex As PostgresException) As TsqlException
            Dim number = 50000, msg = ex.MessageText
            Select Case ex.SqlState
                Case "23505"
                    ' Every PostgreSQL unique violation becomes error 2627 with PRIMARY KEY in the
                    ' text, even for a unique constraint or a unique index. SQL Server reports
                    ' UNIQUE KEY for unique constraints and uses error 2601 for unique indexes.
                    number = 2627
                    msg = "Violation of PRIMARY KEY constraint '" & ex.ConstraintName & "'. Cannot insert duplicate key in object 'dbo." & TableSpelling(ex.TableName) & "'. " & If(ex.Detail, "")
                Case "23503" : number = 547 : msg = "The statement conflicted with the FOREIGN KEY constraint """ & ex.ConstraintName & """. " & If(ex.Detail, "")
                Case "23502" : number = 515 : msg = "Cannot insert the value NULL into column '" & ColumnSpelling(ex.TableName, ex.ColumnName) & "', table '" & Db & ".dbo." & TableSpelling(ex.TableName) & "'; column does not allow nulls. INSERT fails."
                Case "42703" : number = 207 : msg = "Invalid column name '" & QuotedName(ex.MessageText) & "'."
                Case "42P01" : number = 208 : msg = "Invalid object name '" & QuotedName(ex.MessageText) & "'."
                Case "42701" : number = 2705 : msg = "Column names in each table must be unique. " & ex.MessageText
                Case "42710" : number = 2714 : msg = "There is already an object named '" & QuotedName(ex.MessageText) & "' in the database."
                Case "42P07" : number = 2714 : msg = "There is already an object named '" & QuotedName(ex.MessageText) & "' in the database."
                Case "22P02", "22007", "22008" : number = 245 : msg = "Conversion failed: " & ex.MessageText
                Case "22012" : number = 8134 : msg = "Divide by zero error encountered."
                Case "22003" : number = 8115 : msg = "Arithmetic overflow error: " & ex.MessageText
                Case "22001" : number = 8152 : msg = "String or binary data would be truncated."
                Case "42601" : number = 102 : msg = "Incorrect syntax: " & ex.MessageText
                Case "42883" : number = 195 : msg = ex.MessageText
            End Select
            ' Severity is always 16 here, while SQL Server raises some of these errors at other
            ' levels; syntax error 102, for example, is level 15 there.
            Return New TsqlException(number, 16, msg)
        End Function

        Private Shared Function QuotedName(ByVal pgMessage As String) As String
            Dim m = Text.RegularExpressions.Regex.Match(pgMessage, "(column|relation|constraint|type|index) ""?([^"" ]+)""?")
            Return If(m.Success, m.Groups(2).Value, pgMessage)
        End Function

        Private Function ColumnSpelling(ByVal table As String, ByVal column As String) As String
            Dim t = If(table Is Nothing, Nothing, Catalog.Table(Conn, Db, table))
            Dim c = If(t Is Nothing, Nothing, t.Columns.FirstOrDefault(Function(x) x.PgName = column))
            Return If(c Is Nothing, column, c.Name)
        End Function

        Private Function TableSpelling(ByVal pgName As String) As String
            If pgName Is Nothing Then Return ""
            Dim t = Catalog.Table(Conn, Db, pgName)
            Return If(t Is Nothing, pgName, t.Name)
        End Function

        Private Function ReadSet(ByVal rdr As NpgsqlDataReader, ByVal tr As Translation, ByVal wantRows As Boolean) As Tuple(Of List(Of ResultColumn), List(Of Object()))
            Dim n = rdr.FieldCount
            Dim schema = rdr.GetColumnSchema()
            Dim rows As New List(Of Object())
            While rdr.Read()
                Dim row(n - 1) As Object
                For i = 0 To n - 1
                    If rdr.IsDBNull(i) Then
                        row(i) = DBNull.Value
                    Else
                        Try
                            row(i) = rdr.GetValue(i)
                        Catch ex As InvalidCastException
                            row(i) = rdr.GetFieldValue(Of String)(i)
                        End Try
                        ' Time values are sent as text, and date values are widened to datetime
                        ' (see the date case in ResultType), so clients never get SQL Server's
                        ' time or date column types.
                        If TypeOf row(i) Is TimeSpan Then row(i) = row(i).ToString()
                        If TypeOf row(i) Is DateOnly Then row(i) = CType(row(i), DateOnly).ToDateTime(TimeOnly.MinValue)
                    End If
                Next
                If wantRows Then rows.Add(row)
            End While
            Dim cols As New List(Of ResultColumn)
            For i = 0 To n - 1
                Dim c = schema(i)
                Dim pgName = rdr.GetName(i)
                Dim tableOid As UInteger = c.TableOID
                Dim attnum = If(c.ColumnAttributeNumber.HasValue, CInt(c.ColumnAttributeNumber.Value), 0)
                Dim col As New ResultColumn
                col.Name = ColumnSpelling(pgName, tableOid, attnum, tr)
                If tableOid <> 0 Then
                    Dim bt = Catalog.TableByOid(Conn, Db, tableOid)
                    col.IsIdentity = bt IsNot Nothing AndAlso bt.Columns.Any(Function(x) x.AttNum = attnum AndAlso x.IsIdentity)
                End If
                col.Type = ResultType(rdr.GetDataTypeName(i), c, rows, i, tableOid <> 0)
                cols.Add(col)
            Next
            Return Tuple.Create(cols, rows)
        End Function

        Private Function ColumnSpelling(ByVal pgName As String, ByVal tableOid As UInteger, ByVal attnum As Integer, ByVal tr As Translation) As String
            Dim s As String = Nothing
            If tr.SelectNames.TryGetValue(pgName, s) Then Return s
            If tableOid <> 0 Then
                Dim t = Catalog.TableByOid(Conn, Db, tableOid)
                If t IsNot Nothing Then
                    Dim c = t.Columns.FirstOrDefault(Function(x) x.AttNum = attnum)
                    If c IsNot Nothing Then Return c.Name
                End If
            End If
            If tr.Names.TryGetValue(pgName, s) Then Return s
            If TempSpellings.TryGetValue(pgName, s) Then Return s
            If pgName = "?column?" OrElse pgName = "coalesce" OrElse pgName = "count" OrElse pgName = "sum" OrElse pgName = "max" OrElse pgName = "min" OrElse pgName = "avg" OrElse pgName = "case" Then Return ""
            Return pgName
        End Function

        Private Function ResultType(ByVal typeName As String, ByVal c As Npgsql.Schema.NpgsqlDbColumn, ByVal rows As List(Of Object()), ByVal i As Integer, ByVal isBase As Boolean) As ColType
            Dim baseName = typeName
            Dim k = typeName.IndexOf("("c)
            If k > 0 Then baseName = typeName.Substring(0, k).Trim()
            Select Case baseName
                Case "integer" : Return New ColType("int", 4)
                Case "smallint" : Return New ColType("int", 2)
                Case "bigint"
                    ' A computed bigint column is reported as int when all its returned values fit
                    ' in 32 bits, so its type depends on the data. SQL Server types an expression
                    ' from the expression alone.
                    If Not isBase AndAlso rows.All(Function(r) TypeOf r(i) Is DBNull OrElse (CLng(r(i)) <= Integer.MaxValue AndAlso CLng(r(i)) >= Integer.MinValue)) Then Return New ColType("int", 4)
                    Return New ColType("int", 8)
                Case "boolean" : Return New ColType("bit")
                Case "numeric"
                    Dim p = If(c.NumericPrecision, 0), s = If(c.NumericScale, 0)
                    ' For numeric without a usable precision, the precision is set to 38 and the
                    ' scale is the largest scale among the returned rows, capped by their integer
                    ' digits. The reported type therefore depends on the data, unlike in SQL
                    ' Server.
                    If p <= 0 OrElse p > 38 Then
                        s = 0
                        Dim intDigits = 1
                        For Each r In rows
                            If TypeOf r(i) Is Decimal Then
                                Dim d = CDec(r(i))
                                s = Math.Max(s, (Decimal.GetBits(d)(3) >> 16) And &HFF)
                                intDigits = Math.Max(intDigits, Math.Truncate(Math.Abs(d)).ToString(CultureInfo.InvariantCulture).Length)
                            End If
                        Next
                        s = Math.Min(s, 38 - intDigits)
                        p = 38
                    End If
                    Return New ColType("decimal", 0, p, s)
                Case "double precision" : Return New ColType("float", 8)
                Case "real" : Return New ColType("float", 4)
                Case "timestamp without time zone", "timestamp with time zone", "date", "timestamp" : Return New ColType("datetime")
                Case "uuid" : Return New ColType("guid")
                Case "bytea" : Return New ColType("varbinary")
                ' Every other PostgreSQL type is reported as nvarchar, and its length can depend
                ' on the returned rows. A value 4001 characters or longer turns the column into
                ' nvarchar(max); otherwise an unsized column is nvarchar(4000).
                Case Else
                    Dim size = If(c.ColumnSize, -1)
                    If size > 0 AndAlso size <= 4000 Then Return New ColType("nvarchar", size)
                    Dim longest = 0
                    For Each r In rows
                        If Not TypeOf r(i) Is DBNull Then
                            If Not TypeOf r(i) Is String Then r(i) = TextOf(r(i))
                            longest = Math.Max(longest, CStr(r(i)).Length)
                        End If
                    Next
                    Return New ColType("nvarchar", If(longest > 4000, -1, 4000))
            End Select
        End Function

        ''' <summary>A scalar from PostgreSQL: "SELECT expr".</summary>
        Public Function EvalScalar(ByVal expr As ScalarExpression, ByVal f As Frame) As Object
            If TypeOf expr Is IntegerLiteral Then
                Dim l = Long.Parse(CType(expr, IntegerLiteral).Value, CultureInfo.InvariantCulture)
                Return If(l <= Integer.MaxValue, CObj(CInt(l)), CObj(l))
            End If
            If TypeOf expr Is StringLiteral Then Return CType(expr, StringLiteral).Value
            If TypeOf expr Is NullLiteral Then Return DBNull.Value
            If TypeOf expr Is NumericLiteral Then Return Decimal.Parse(CType(expr, NumericLiteral).Value, CultureInfo.InvariantCulture)
            If TypeOf expr Is VariableReference Then
                Dim v = f.GetVariable(CType(expr, VariableReference).Name)
                If v Is Nothing Then Throw New TsqlException(137, 15, "Must declare the scalar variable """ & CType(expr, VariableReference).Name & """.")
                Return v.Value
            End If
            If TypeOf expr Is UnaryExpression AndAlso CType(expr, UnaryExpression).UnaryExpressionType = UnaryExpressionType.Negative AndAlso TypeOf CType(expr, UnaryExpression).Expression Is IntegerLiteral Then
                Return -CInt(EvalScalar(CType(expr, UnaryExpression).Expression, f))
            End If
            Dim tr = Translator.TranslateWith(expr, f, Function(t) "SELECT " & t.Emit(expr))
            Dim r = RunPg(tr)
            If r.Sets.Count = 0 OrElse r.Sets(0).Item2.Count = 0 Then Return DBNull.Value
            Return r.Sets(0).Item2(0)(0)
        End Function

        ''' <summary>The condition of IF/WHILE: the tokens between the keyword and the statement it guards.</summary>
        Public Function EvalCondition(ByVal owner As TSqlStatement, ByVal body As TSqlStatement, ByVal f As Frame) As Boolean
            Dim tr = Translator.TranslateWith(owner, f, Function(t) "SELECT CASE WHEN " & t.EmitRange(owner.FirstTokenIndex + 1, body.FirstTokenIndex - 1) & " THEN 1 ELSE 0 END")
            Dim r = RunPg(tr)
            Return CInt(r.Sets(0).Item2(0)(0)) = 1
        End Function

        Public Function AliasTypeDefinition(ByVal name As String) As String
            Using cmd As New NpgsqlCommand("SELECT definition FROM tsql_types WHERE name = $1", Conn)
                cmd.Parameters.AddWithValue(name)
                Dim r = cmd.ExecuteScalar()
                Return If(r Is Nothing, Nothing, CStr(r))
            End Using
        End Function

        ''' <summary>The declared spelling of the columns of table variables and #temp tables (PostgreSQL folds them).</summary>
        Public ReadOnly TempSpellings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Function NewTableVariableName(ByVal name As String) As String
            tvCounter += 1
            Return Translator.Quote("tv" & tvCounter & "_" & name.TrimStart("@"c))
        End Function

        ' ---------- entry points ----------

        Public Sub RunBatch(ByVal text As String, ByVal prms As List(Of Param))
            Try
                If prms Is Nothing AndAlso Engine.TryInsertBulk(Me, text) Then Return
            Catch ex As TsqlException
                Sink.SendError(ex.Number, ex.Severity, ex.Message, "", 1)
                Return
            End Try
            Dim f As New Frame(Me, Nothing)
            If prms IsNot Nothing Then
                For Each p In prms
                    f.Vars(If(p.Name.StartsWith("@"), p.Name.TrimEnd(), "@" & p.Name.TrimEnd())) = New Variable(ColTypeOf(p.SqlType), p.Value)
                Next
            End If
            RunText(text, f, True)
            If prms IsNot Nothing Then
                For Each p In prms
                    If p.IsOutput Then p.Value = f.Vars(If(p.Name.StartsWith("@"), p.Name.TrimEnd(), "@" & p.Name.TrimEnd())).Value
                Next
            End If
            DropTableVariables(f)
        End Sub

        ''' <summary>Parses and runs T-SQL text (all its GO batches) in a frame. Errors go to the client.</summary>
        Public Sub RunText(ByVal text As String, ByVal f As Frame, ByVal reportErrors As Boolean)
            Dim script As TSqlScript
            Try
                script = Parse(text)
            Catch ex As TsqlException When reportErrors
                Sink.SendError(ex.Number, ex.Severity, ex.Message, If(f.ProcName, ""), 1)
                Return
            End Try
            For Each b In script.Batches
                For Each st In b.Statements
                    Dim sw = Diagnostics.Stopwatch.StartNew()
                    Try
                        If ExecStatement(st, f) = Flow.Return Then Return
                        If sw.ElapsedMilliseconds > 300 Then Console.Error.WriteLine("slow " & sw.ElapsedMilliseconds & " ms: " & Left(Engine.SourceText(st).Replace(vbLf, " "), 200))
                    Catch ex As TsqlException
                        LastError = ex.Number
                        If Not reportErrors Then Throw
                        Console.Error.WriteLine("  in: " & Left(Engine.SourceText(st).Replace(vbLf, " "), 300))
                        Sink.SendError(ex.Number, ex.Severity, ex.Message, If(f.ProcName, ""), st.StartLine)
                        If Not ContinuesAfter(ex) Then Return
                    Catch ex As Exception
                        LastError = 50000
                        Console.Error.WriteLine(ex.ToString())
                        Dim te = If(TypeOf ex Is PostgresException, MapError(CType(ex, PostgresException)), New TsqlException(50000, 16, ex.Message))
                        If Not reportErrors Then Throw te
                        Sink.SendError(te.Number, te.Severity, te.Message, If(f.ProcName, ""), st.StartLine)
                        Return
                    End Try
                Next
            Next
        End Sub

        Public Shared Function ContinuesAfter(ByVal ex As TsqlException) As Boolean
            Select Case ex.Number
                Case 2627, 2601, 547, 515, 8152, 8134, 8115, 3902, 3903, 50000 : Return True
            End Select
            Return ex.Number >= 50000
        End Function

        Public Function Parse(ByVal text As String) As TSqlScript
            ' Quoted identifiers are always on, because the parser is created with true. A
            ' session's SET QUOTED_IDENTIFIER OFF therefore has no effect on parsing, unlike in
            ' SQL Server.
            Dim parser As New TSql160Parser(True)
            Dim errors As IList(Of ParseError) = Nothing
            Dim script = CType(parser.Parse(New StringReader(text), errors), TSqlScript)
            If errors IsNot Nothing AndAlso errors.Count > 0 Then
                Dim e = errors(0)
                Throw New TsqlException(102, 15, "Incorrect syntax near line " & e.Line & ": " & e.Message)
            End If
            Return script
        End Function

        ''' <summary>An RPC request: a stored procedure by name, or sp_executesql. Returns the return status.</summary>
        Public Function RunRpc(ByVal name As String, ByVal prms As List(Of Param)) As Integer?
            Dim proc = NormalizeProcName(name)
            Try
                Select Case proc.ToLowerInvariant()
                    Case "sp_executesql"
                        Dim stmt = CStr(prms(0).Value)
                        Dim rest = prms.Skip(If(prms.Count > 1 AndAlso (prms(1).Name = "" OrElse prms(1).Name.Equals("@params", StringComparison.OrdinalIgnoreCase)), 2, 1)).ToList()
                        RunBatch(stmt, rest)
                        Return Nothing
                End Select
                ' names compare as SQL Server compares them: trailing blanks don't count
                Dim args = prms.Select(Function(p) New Arg With {.Name = If(p.Name.Trim() = "", Nothing, p.Name.TrimEnd()), .Value = p.Value, .IsOutput = p.IsOutput}).ToList()
                Dim caller As New Frame(Me, Nothing)
                Dim rc = CallProcedure(proc, args, caller)
                For i = 0 To prms.Count - 1
                    If prms(i).IsOutput Then prms(i).Value = args(i).Value : prms(i).OutType = args(i).Type
                Next
                Return rc
            Catch ex As TsqlException
                LastError = ex.Number
                Sink.SendError(ex.Number, ex.Severity, ex.Message, proc, 1)
                Return Nothing
            Catch ex As Exception
                Console.Error.WriteLine(ex.ToString())
                LastError = 50000
                Sink.SendError(50000, 16, ex.Message, proc, 1)
                Return Nothing
            End Try
        End Function

        Public Shared Function NormalizeProcName(ByVal name As String) As String
            ' Only the last part of the name is kept, so a database or schema prefix is ignored
            ' and the procedure is looked up in the session's current database, whereas SQL Server
            ' honours the prefix.
            Dim parts = name.Split("."c).Select(Function(p) Translator.Unbracket(p.Trim())).Where(Function(p) p <> "").ToList()
            Return parts(parts.Count - 1)
        End Function

        Public Sub RunBulkLoad(ByVal rows As List(Of Object()))
            Try
                Engine.BulkInsert(Me, rows)
            Catch ex As TsqlException
                Sink.SendError(ex.Number, ex.Severity, ex.Message, "", 1)
            End Try
        End Sub

        Public Sub DropTableVariables(ByVal f As Frame)
            ' temp tables a procedure made end with it, as table variables do
            For Each t In f.TableVars.Values.Concat(If(f.InProc, f.TempTables, New List(Of String)))
                Try
                    PgExec("DROP TABLE IF EXISTS " & t)
                Catch
                End Try
            Next
            f.TableVars.Clear()
            If f.InProc Then f.TempTables.Clear()
        End Sub

        Public Function ExecStatement(ByVal st As TSqlStatement, ByVal f As Frame) As Flow
            Return Engine.Execute(Me, st, f)
        End Function
    End Class

    Public Class Arg
        Public Name As String
        Public Value As Object
        Public IsOutput As Boolean
        Public IsDefault As Boolean
        Public Type As ColType
    End Class
End Class
