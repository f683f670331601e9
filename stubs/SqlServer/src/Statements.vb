' Part of the SQL Server stand-in: what each T-SQL statement does.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Microsoft.SqlServer.TransactSql.ScriptDom
Imports Npgsql

Partial Public Class Engine

    Public Shared Function SourceText(ByVal f As TSqlFragment) As String
        Dim sb As New StringBuilder()
        For i = f.FirstTokenIndex To f.LastTokenIndex
            sb.Append(f.ScriptTokenStream(i).Text)
        Next
        Return sb.ToString()
    End Function

    ' TDS command codes of DONE tokens: a SELECT's count is not a count of rows affected.
    Public Const CmdSelect = &HC1, CmdInsert = &HC3, CmdDelete = &HC4, CmdUpdate = &HC5

    Private Shared Sub Done(ByVal s As Session, ByVal f As Frame, ByVal count As Integer, ByVal cmd As Integer)
        s.RowCount = count
        s.LastError = 0
        s.Sink.SendDone(f.InProc, count, Not s.NoCount, cmd)
    End Sub

    Public Shared Function Execute(ByVal s As Session, ByVal st As TSqlStatement, ByVal f As Frame) As Flow
        Select Case True
            Case TypeOf st Is SelectStatement : ExecSelect(s, CType(st, SelectStatement), f)
            Case TypeOf st Is InsertStatement : ExecInsert(s, CType(st, InsertStatement), f)
            Case TypeOf st Is UpdateStatement : ExecUpdate(s, CType(st, UpdateStatement), f)
            Case TypeOf st Is DeleteStatement : ExecDelete(s, CType(st, DeleteStatement), f)
            Case TypeOf st Is BeginEndBlockStatement
                Return ExecList(s, CType(st, BeginEndBlockStatement).StatementList, f)
            Case TypeOf st Is IfStatement
                Dim i = CType(st, IfStatement)
                If s.EvalCondition(i, i.ThenStatement, f) Then
                    Return Execute(s, i.ThenStatement, f)
                ElseIf i.ElseStatement IsNot Nothing Then
                    Return Execute(s, i.ElseStatement, f)
                End If
            Case TypeOf st Is WhileStatement
                Dim w = CType(st, WhileStatement)
                While s.EvalCondition(w, w.Statement, f)
                    Dim r = Execute(s, w.Statement, f)
                    If r = Flow.Break Then Exit While
                    If r = Flow.Return Then Return r
                End While
            Case TypeOf st Is BreakStatement : Return Flow.Break
            Case TypeOf st Is ContinueStatement : Return Flow.Continue
            Case TypeOf st Is ReturnStatement
                Dim r = CType(st, ReturnStatement)
                If r.Expression IsNot Nothing Then f.ReturnValue = CInt(ConvertTo(s.EvalScalar(r.Expression, f), New ColType("int", 4)))
                Return Flow.Return
            Case TypeOf st Is DeclareVariableStatement
                For Each d In CType(st, DeclareVariableStatement).Declarations
                    Dim t = ColTypeOfRef(d.DataType, s)
                    Dim v As Object = DBNull.Value
                    If d.Value IsNot Nothing Then v = ConvertTo(s.EvalScalar(d.Value, f), t)
                    f.Vars(d.VariableName.Value) = New Variable(t, v)
                Next
            Case TypeOf st Is DeclareTableVariableStatement
                Dim b = CType(st, DeclareTableVariableStatement).Body
                Dim pg = s.NewTableVariableName(b.VariableName.Value)
                s.PgExec("CREATE TEMP TABLE " & pg & " (" & ColumnDefinitions(s, b.Definition, f) & ")")
                f.TableVars(b.VariableName.Value) = pg
                For Each cd In b.Definition.ColumnDefinitions
                    s.TempSpellings(cd.ColumnIdentifier.Value) = cd.ColumnIdentifier.Value
                Next
            Case TypeOf st Is SetVariableStatement
                Dim sv = CType(st, SetVariableStatement)
                Dim v = f.GetVariable(sv.Variable.Name)
                If v Is Nothing Then Throw New TsqlException(137, 15, "Must declare the scalar variable """ & sv.Variable.Name & """.")
                Dim value = s.EvalScalar(sv.Expression, f)
                If sv.AssignmentKind <> AssignmentKind.Equals Then value = Combine(s, f, v, sv.AssignmentKind, value)
                v.Value = ConvertTo(value, v.Type)
                s.RowCount = 1
            Case TypeOf st Is TryCatchStatement
                Dim tc = CType(st, TryCatchStatement)
                Dim caught As TsqlException = Nothing
                s.TryDepth += 1
                Try
                    Dim r0 = ExecList(s, tc.TryStatements, f)
                    s.TryDepth -= 1
                    Return r0
                Catch ex As TsqlException
                    s.TryDepth -= 1
                    caught = ex
                End Try
                s.LastError = caught.Number
                Dim saved = f.ErrorInfo
                f.ErrorInfo = caught
                Dim r = ExecList(s, tc.CatchStatements, f)
                f.ErrorInfo = saved
                Return r
            Case TypeOf st Is RaiseErrorStatement : RaiseError(s, CType(st, RaiseErrorStatement), f)
            Case TypeOf st Is ThrowStatement
                Dim t = CType(st, ThrowStatement)
                If t.ErrorNumber Is Nothing Then
                    If f.ErrorInfo IsNot Nothing Then Throw f.ErrorInfo
                    Throw New TsqlException(10704, 16, "To rethrow an error, a THROW statement must be used inside a CATCH block.")
                End If
                Dim ex As New TsqlException(CInt(s.EvalScalar(t.ErrorNumber, f)), 16, CStr(s.EvalScalar(t.Message, f)))
                ex.State = CInt(s.EvalScalar(t.State, f))
                Throw ex
            Case TypeOf st Is PrintStatement
                s.Sink.SendError(0, 0, TextOf(s.EvalScalar(CType(st, PrintStatement).Expression, f)), If(f.ProcName, ""), st.StartLine)
            Case TypeOf st Is BeginTransactionStatement : s.BeginTran()
            Case TypeOf st Is CommitTransactionStatement : s.CommitTran()
            Case TypeOf st Is RollbackTransactionStatement
                Dim rb = CType(st, RollbackTransactionStatement)
                ' A name that is not a recorded savepoint rolls back the whole transaction in this
                ' stub. SQL Server does that only for the outermost transaction's name and
                ' otherwise raises error 6401.
                If rb.Name IsNot Nothing AndAlso s.TranCount > 0 AndAlso s.SavePoints.Contains(rb.Name.Value) Then
                    s.PgExec("ROLLBACK TO SAVEPOINT " & Translator.Quote(rb.Name.Value))
                Else
                    s.RollbackTran()
                End If
            Case TypeOf st Is SaveTransactionStatement
                Dim sv = CType(st, SaveTransactionStatement)
                s.PgExec("SAVEPOINT " & Translator.Quote(sv.Name.Value))
                s.SavePoints.Add(sv.Name.Value)
            Case TypeOf st Is DeclareCursorStatement
                Dim dc = CType(st, DeclareCursorStatement)
                s.Cursors(dc.Name.Value) = New Cursor With {.Query = dc.CursorDefinition.Select, .Frame = f}
            Case TypeOf st Is OpenCursorStatement
                Dim c = GetCursor(s, CType(st, OpenCursorStatement).Cursor)
                Dim tr = Translator.Translate(c.Query, f)
                Dim r = s.RunPg(tr)
                c.Rows = If(r.Sets.Count > 0, r.Sets(0).Item2, New List(Of Object()))
                c.Position = 0
            Case TypeOf st Is FetchCursorStatement
                Dim fc = CType(st, FetchCursorStatement)
                Dim c = GetCursor(s, fc.Cursor)
                If c.Rows Is Nothing Then Throw New TsqlException(16917, 16, "Cursor is not open.")
                ' Only the next row is ever fetched, because the fetch orientation is not read.
                ' SQL Server honours FETCH PRIOR, FIRST, LAST, ABSOLUTE and RELATIVE on scrollable
                ' cursors.
                If c.Position < c.Rows.Count Then
                    Dim row = c.Rows(c.Position)
                    c.Position += 1
                    For i = 0 To fc.IntoVariables.Count - 1
                        Dim v = f.GetVariable(fc.IntoVariables(i).Name)
                        If v Is Nothing Then Throw New TsqlException(137, 15, "Must declare the scalar variable """ & fc.IntoVariables(i).Name & """.")
                        v.Value = ConvertTo(row(i), v.Type)
                    Next
                    s.FetchStatus = 0
                Else
                    s.FetchStatus = -1
                End If
            Case TypeOf st Is CloseCursorStatement
                ' Closing a cursor that is not open gives no error here, unlike SQL Server, which
                ' raises error 16917 (cursor is not open).
                GetCursor(s, CType(st, CloseCursorStatement).Cursor).Rows = Nothing
            Case TypeOf st Is DeallocateCursorStatement
                ' Deallocating an unknown cursor name is silently ignored here, whereas SQL Server
                ' raises error 16916.
                s.Cursors.Remove(CType(st, DeallocateCursorStatement).Cursor.Name.Value)
            Case TypeOf st Is ExecuteStatement : ExecExecute(s, CType(st, ExecuteStatement), f)
            Case TypeOf st Is PredicateSetStatement
                Dim ps = CType(st, PredicateSetStatement)
                ' Every predicate SET option other than NOCOUNT and FMTONLY is accepted with no
                ' effect, whereas in SQL Server options such as ANSI_NULLS change how later
                ' statements behave.
                If (ps.Options And SetOptions.NoCount) <> 0 Then s.NoCount = ps.IsOn
                If (ps.Options And SetOptions.FmtOnly) <> 0 Then s.FmtOnly = ps.IsOn
            Case TypeOf st Is SetIdentityInsertStatement
                Dim si = CType(st, SetIdentityInsertStatement)
                s.IdentityInsert = If(si.IsOn, si.Table.BaseIdentifier.Value, Nothing)
            Case TypeOf st Is SetCommandStatement
                For Each c0 In CType(st, SetCommandStatement).Commands
                    Dim c = TryCast(c0, GeneralSetCommand)
                    If c IsNot Nothing AndAlso c.CommandType = GeneralSetCommandType.DateFormat Then
                        Dim fmt = SourceText(c.Parameter).Trim("'"c).ToUpperInvariant()
                        ' Only the first letter of the format is read, so DYM becomes DMY, MYD
                        ' becomes MDY and YDM becomes YMD. SQL Server keeps all six orders
                        ' distinct.
                        s.PgExec("SET DateStyle = 'ISO, " & If(fmt.StartsWith("D"), "DMY", If(fmt.StartsWith("Y"), "YMD", "MDY")) & "'")
                    End If
                Next
            ' In SQL Server these statements change the isolation level or turn constraint
            ' checking on or off. Here none of them has any effect.
            Case TypeOf st Is SetTransactionIsolationLevelStatement, TypeOf st Is SetStatisticsStatement, TypeOf st Is SetOnOffStatement,
                 TypeOf st Is DropStatisticsStatement, TypeOf st Is AlterTableConstraintModificationStatement, TypeOf st Is UpdateStatisticsStatement
                ' accepted; PostgreSQL has no such setting or keeps statistics itself
            Case TypeOf st Is UseStatement
                Dim name = Catalog.FindDatabase(CType(st, UseStatement).DatabaseName.Value)
                If name Is Nothing Then Throw New TsqlException(911, 16, "Database '" & CType(st, UseStatement).DatabaseName.Value & "' does not exist. Make sure that the name is entered correctly.")
                Dim old = s.Db
                s.Open(name)
                s.Sink.SendDatabaseChange(name, old)
            Case TypeOf st Is DbccStatement
                Dim d = CType(st, DbccStatement)
                If d.Command = DbccCommand.ShrinkDatabase AndAlso s.TranCount = 0 Then s.PgExec("VACUUM")
                If d.Command = DbccCommand.CheckIdent Then CheckIdent(s, d, f)
            Case TypeOf st Is CreateDatabaseStatement
                Catalog.CreateDatabase(CType(st, CreateDatabaseStatement).DatabaseName.Value)
            Case TypeOf st Is DropDatabaseStatement
                For Each d In CType(st, DropDatabaseStatement).Databases
                    Dim name = Catalog.FindDatabase(d.Value)
                    ' A database that does not exist is skipped silently, whereas SQL Server
                    ' raises error 3701 unless the statement says IF EXISTS.
                    If name IsNot Nothing Then Catalog.DropDatabase(name)
                Next
            Case Else
                Return ExecDdl(s, st, f)
        End Select
        Return Flow.Normal
    End Function

    ''' <summary>DBCC CHECKIDENT ('table' [, NORESEED | RESEED [, n]]): reports, or sets, the table's current identity value.
    ''' The next row gets n + increment, or n itself when the table never had a row.</summary>
    Private Shared Sub CheckIdent(ByVal s As Session, ByVal d As DbccStatement, ByVal f As Frame)
        Dim args = d.Literals.Select(Function(l) SourceText(l.Value).Trim().Trim("'"c)).ToList()
        Dim name = args(0).Split("."c).Last().Trim("["c, "]"c)
        Dim table = Catalog.Table(s.Conn, s.Db, name)
        If table Is Nothing Then Throw New TsqlException(2501, 16, "Cannot find a table or object with the name """ & name & """. Check the system catalog.")
        If table.IdentityColumn Is Nothing Then Throw New TsqlException(7997, 16, "'" & table.Name & "' does not contain an identity column.")
        Dim tn = Translator.Quote(table.PgName)
        Dim seq = CStr(Catalog.Scalar(s.Conn, "SELECT pg_get_serial_sequence('" & tn.Replace("'", "''") & "', '" & table.IdentityColumn.PgName.Replace("'", "''") & "')"))
        Dim hadRows = CBool(Catalog.Scalar(s.Conn, "SELECT is_called FROM " & seq))
        Dim current = If(hadRows, Catalog.Scalar(s.Conn, "SELECT last_value FROM " & seq), Nothing)
        Dim max = Catalog.Scalar(s.Conn, "SELECT max(" & Translator.Quote(table.IdentityColumn.PgName) & ") FROM " & tn)
        Dim option0 = If(args.Count > 1, args(1).ToUpperInvariant(), "")
        Dim value As Object = Nothing
        If option0 = "RESEED" AndAlso args.Count > 2 Then
            value = Convert.ToInt64(s.EvalScalar(d.Literals(2).Value, f))
        ElseIf option0 <> "NORESEED" AndAlso Not TypeOf max Is DBNull AndAlso (current Is Nothing OrElse Convert.ToInt64(current) < Convert.ToInt64(max)) Then
            value = Convert.ToInt64(max)
        End If
        Dim msg = "Checking identity information: current identity value '" & If(current Is Nothing, "NULL", current.ToString()) & "'"
        If option0 <> "RESEED" Then msg &= ", current column value '" & If(value, If(TypeOf max Is DBNull, "NULL", max)).ToString() & "'"
        If value IsNot Nothing Then
            Dim v = CLng(value).ToString(CultureInfo.InvariantCulture)
            Dim min = Convert.ToInt64(Catalog.Scalar(s.Conn, "SELECT min_value FROM pg_sequences WHERE format('%I.%I', schemaname, sequencename) = '" & seq.Replace("'", "''") & "'"))
            If CLng(value) < min Then s.PgExec("ALTER SEQUENCE " & seq & " MINVALUE " & v)
            s.PgExec("SELECT setval('" & seq.Replace("'", "''") & "', " & v & ", " & If(hadRows OrElse option0 <> "RESEED", "true", "false") & ")")
        End If
        s.Sink.SendError(0, 0, msg & ".", "", d.StartLine)
        s.Sink.SendError(0, 0, "DBCC execution completed. If DBCC printed error messages, contact your system administrator.", "", d.StartLine)
    End Sub

    Private Shared Function Combine(ByVal s As Session, ByVal f As Frame, ByVal v As Variable, ByVal kind As AssignmentKind, ByVal value As Object) As Object
        If v.Value Is Nothing OrElse TypeOf v.Value Is DBNull OrElse TypeOf value Is DBNull Then Return DBNull.Value
        Select Case kind
            Case AssignmentKind.AddEquals
                If v.Type.Kind = "nvarchar" Then Return CStr(v.Value) & TextOf(value)
                Return Convert.ToDecimal(v.Value) + Convert.ToDecimal(value)
            Case AssignmentKind.SubtractEquals : Return Convert.ToDecimal(v.Value) - Convert.ToDecimal(value)
            Case AssignmentKind.MultiplyEquals : Return Convert.ToDecimal(v.Value) * Convert.ToDecimal(value)
            Case AssignmentKind.DivideEquals : Return Convert.ToDecimal(v.Value) / Convert.ToDecimal(value)
        End Select
        ' Compound assignments other than +=, -=, *= and /= (such as %=, &=, |= and ^=) store the
        ' right-hand value unchanged here, whereas SQL Server applies the operator to the
        ' variable.
        Return value
    End Function

    Private Shared Function GetCursor(ByVal s As Session, ByVal c As CursorId) As Cursor
        Dim cur As Cursor = Nothing
        If Not s.Cursors.TryGetValue(c.Name.Value, cur) Then Throw New TsqlException(16916, 16, "A cursor with the name '" & c.Name.Value & "' does not exist.")
        Return cur
    End Function

    Public Shared Function ExecList(ByVal s As Session, ByVal list As StatementList, ByVal f As Frame) As Flow
        If list Is Nothing Then Return Flow.Normal
        For Each st In list.Statements
            Dim r As Flow
            Try
                r = Execute(s, st, f)
            Catch ex As TsqlException When ContinuesInProc(s, ex, f, st)
                r = Flow.Normal
            End Try
            If r <> Flow.Normal Then Return r
        Next
        Return Flow.Normal
    End Function

    ''' <summary>A statement-level error (duplicate key, RAISERROR, …) outside TRY goes to the client and the
    ''' procedure goes on, with @@ERROR set, as SQL Server does.</summary>
    Private Shared Function ContinuesInProc(ByVal s As Session, ByVal ex As TsqlException, ByVal f As Frame, ByVal st As TSqlStatement) As Boolean
        If s.TryDepth > 0 Then Return False
        If Not f.InProc OrElse Not Session.ContinuesAfter(ex) Then Return False
        s.LastError = ex.Number
        s.Sink.SendError(ex.Number, ex.Severity, ex.Message, f.ProcName, st.StartLine)
        Return True
    End Function

    Private Shared Sub RaiseError(ByVal s As Session, ByVal r As RaiseErrorStatement, ByVal f As Frame)
        Dim first = s.EvalScalar(r.FirstParameter, f)
        Dim severity = CInt(ConvertTo(s.EvalScalar(r.SecondParameter, f), New ColType("int", 4)))
        Dim state = CInt(ConvertTo(s.EvalScalar(r.ThirdParameter, f), New ColType("int", 4)))
        Dim number = 50000
        Dim msg As String
        If TypeOf first Is Integer OrElse TypeOf first Is Long Then
            number = CInt(first)
            msg = "Error " & number & "."
        Else
            msg = TextOf(first)
        End If
        Dim args = r.OptionalParameters.Select(Function(p) s.EvalScalar(p, f)).ToList()
        Dim k = 0
        msg = Regex.Replace(msg, "%[-+ 0#]*\d*(\.\d+)?(I64|h|l)?[sdiuxXo]", Function(m)
                                                                                                        If k >= args.Count Then Return "(null)"
                                                                                                        Dim a = args(k) : k += 1
                                                                                                        Return If(TypeOf a Is DBNull, "(null)", TextOf(a))
                                                                                                    End Function)
        msg = msg.Replace("%%", "%")
        If severity <= 10 Then
            s.Sink.SendError(number, 0, msg, If(f.ProcName, ""), r.StartLine)
            Return
        End If
        Dim ex As New TsqlException(number, severity, msg)
        ex.State = state
        Throw ex
    End Sub

    ' ---------- queries ----------

    Private Shared Sub ExecSelect(ByVal s As Session, ByVal st As SelectStatement, ByVal f As Frame)
        Dim q = TryCast(st.QueryExpression, QuerySpecification)
        If q IsNot Nothing AndAlso q.SelectElements.Count > 0 AndAlso q.SelectElements.All(Function(e) TypeOf e Is SelectSetVariable) Then
            ' SELECT @a = x, @b = y FROM ...: the last row's values are assigned
            Dim sets = q.SelectElements.Cast(Of SelectSetVariable)().ToList()
            Dim tr = Translator.TranslateWith(st, f, Function(t)
                                                         Dim sql = (If(st.WithCtesAndXmlNamespaces IsNot Nothing, t.Emit(st.WithCtesAndXmlNamespaces) & " ", "")) &
                                                             "SELECT " & String.Join(", ", sets.Select(Function(e) t.Emit(e.Expression)))
                                                         Dim lastEl = q.SelectElements(q.SelectElements.Count - 1)
                                                         sql &= " " & t.EmitRange(lastEl.LastTokenIndex + 1, q.LastTokenIndex)
                                                         If q.TopRowFilter IsNot Nothing Then sql &= " LIMIT " & t.Emit(q.TopRowFilter.Expression)
                                                         Return sql
                                                     End Function)
            Dim r = s.RunPg(tr)
            Dim rows = r.Sets(0).Item2
            If rows.Count > 0 Then
                Dim row = rows(rows.Count - 1)
                For i = 0 To sets.Count - 1
                    Dim v = f.GetVariable(sets(i).Variable.Name)
                    If v Is Nothing Then Throw New TsqlException(137, 15, "Must declare the scalar variable """ & sets(i).Variable.Name & """.")
                    Dim value = row(i)
                    If sets(i).AssignmentKind <> AssignmentKind.Equals Then value = Combine(s, f, v, sets(i).AssignmentKind, value)
                    v.Value = ConvertTo(value, v.Type)
                Next
            End If
            s.RowCount = rows.Count
            s.LastError = 0
            Return
        End If
        Dim tr2 = Translator.Translate(st, f)
        Dim res = s.RunPg(tr2)
        If st.Into IsNot Nothing Then
            If st.Into.BaseIdentifier.Value.StartsWith("#") Then f.TempTables.Add(Translator.Quote(st.Into.BaseIdentifier.Value))
            Catalog.Invalidate(s.Db)
            Done(s, f, res.Affected, CmdInsert)
            Return
        End If
        For Each rs In res.Sets
            s.Sink.SendResult(rs.Item1, If(s.FmtOnly, New List(Of Object()), rs.Item2))
            If Not s.FmtOnly Then Done(s, f, rs.Item2.Count, CmdSelect)
        Next
    End Sub

    Private Shared Function FindTable(ByVal s As Session, ByVal name As SchemaObjectName) As TableInfo
        If name Is Nothing Then Return Nothing
        Return Catalog.Table(s.Conn, s.Db, name.BaseIdentifier.Value)
    End Function

    Private Shared Sub ExecInsert(ByVal s As Session, ByVal st As InsertStatement, ByVal f As Frame)
        Dim spec = st.InsertSpecification
        Dim target = TryCast(spec.Target, NamedTableReference)
        Dim table = If(target Is Nothing, Nothing, FindTable(s, target.SchemaObject))
        If TypeOf spec.InsertSource Is ExecuteInsertSource Then
            ' INSERT INTO t EXEC proc: the procedure's rows go into the table
            Dim cap As New CaptureSink
            Dim old = s.Sink
            s.Sink = cap
            Try
                ExecExecute(s, New ExecuteStatement With {.ExecuteSpecification = CType(spec.InsertSource, ExecuteInsertSource).Execute}, f)
            Finally
                s.Sink = old
            End Try
            Dim pgTable = Translator.TranslateWith(spec.Target, f, Function(t) t.Emit(spec.Target)).Sql.Trim()
            Dim cols = If(spec.Columns.Count > 0, spec.Columns.Select(Function(c) c.MultiPartIdentifier.Identifiers.Last().Value).ToList(),
                          PgColumns(s, pgTable))
            Dim n = InsertRows(s, pgTable, cols, cap.Rows)
            AfterInsert(s, table, False, n)
            Done(s, f, n, CmdInsert)
            Return
        End If
        Dim identityInsert = table IsNot Nothing AndAlso s.IdentityInsert IsNot Nothing AndAlso
            String.Equals(s.IdentityInsert, table.Name, StringComparison.OrdinalIgnoreCase)
        Dim tr = Translator.TranslateWith(st, f, Function(t)
                                                     ConvertLiterals(t, spec, table)
                                                     Dim sql = If(st.WithCtesAndXmlNamespaces IsNot Nothing, t.Emit(st.WithCtesAndXmlNamespaces) & " ", "")
                                                     sql &= "INSERT INTO " & t.Emit(spec.Target)
                                                     If spec.Columns.Count > 0 Then
                                                         sql &= " (" & String.Join(", ", spec.Columns.Select(Function(c) Translator.Quote(c.MultiPartIdentifier.Identifiers.Last().Value))) & ")"
                                                     ElseIf table IsNot Nothing AndAlso table.IdentityColumn IsNot Nothing Then
                                                         sql &= " (" & String.Join(", ", table.Columns.Where(Function(c) Not c.IsIdentity).Select(Function(c) Translator.Quote(c.PgName))) & ")"
                                                     End If
                                                     Return sql & " " & t.Emit(spec.InsertSource)
                                                 End Function)
        If table IsNot Nothing AndAlso table.IdentityColumn IsNot Nothing AndAlso Not identityInsert AndAlso spec.Columns.Any(Function(c) String.Equals(c.MultiPartIdentifier.Identifiers.Last().Value, table.IdentityColumn.Name, StringComparison.OrdinalIgnoreCase)) Then
            Throw New TsqlException(544, 16, "Cannot insert explicit value for identity column in table '" & table.Name & "' when IDENTITY_INSERT is set to OFF.")
        End If
        Dim res = s.RunPg(tr)
        AfterInsert(s, table, identityInsert, res.Affected)
        Done(s, f, res.Affected, CmdInsert)
    End Sub

    ''' <summary>String literals written into bit, int and datetime columns convert as SQL Server converts them:
    ''' 'True'/'False', '' and numbers into a bit, '' into an int (0) or a datetime (1 Jan 1900).</summary>
    Private Shared Sub ConvertLiterals(ByVal t As Translator, ByVal spec As InsertSpecification, ByVal table As TableInfo)
        Dim src = TryCast(spec.InsertSource, ValuesInsertSource)
        If src Is Nothing OrElse table Is Nothing Then Return
        Dim cols = If(spec.Columns.Count > 0,
                      spec.Columns.Select(Function(c) table.Columns.FirstOrDefault(Function(x) String.Equals(x.Name, c.MultiPartIdentifier.Identifiers.Last().Value, StringComparison.OrdinalIgnoreCase))).ToList(),
                      table.Columns.Where(Function(c) Not c.IsIdentity).ToList())
        For Each row In src.RowValues
            For i = 0 To Math.Min(row.ColumnValues.Count, cols.Count) - 1
                Dim lit = TryCast(row.ColumnValues(i), StringLiteral)
                If lit Is Nothing OrElse cols(i) Is Nothing Then Continue For
                Dim v = lit.Value.Trim()
                Dim d As Decimal
                Select Case True
                    Case cols(i).PgType = "boolean" AndAlso v = ""
                        t.ReplaceLiteral(lit, "false")
                    Case cols(i).PgType = "boolean" AndAlso Decimal.TryParse(v, NumberStyles.Float, CultureInfo.InvariantCulture, d)
                        t.ReplaceLiteral(lit, If(d <> 0, "true", "false"))
                    Case v = "" AndAlso (cols(i).PgType = "integer" OrElse cols(i).PgType = "smallint" OrElse cols(i).PgType = "bigint")
                        t.ReplaceLiteral(lit, "0")
                    Case v = "" AndAlso cols(i).PgType.StartsWith("timestamp")
                        t.ReplaceLiteral(lit, "'1900-01-01'")
                End Select
            Next
        Next
    End Sub

    Public Shared Sub AfterInsert(ByVal s As Session, ByVal table As TableInfo, ByVal identityInsert As Boolean, ByVal affected As Integer)
        If table Is Nothing OrElse table.IdentityColumn Is Nothing OrElse affected = 0 Then Return
        Dim idc = Translator.Quote(table.IdentityColumn.PgName)
        Dim tn = Translator.Quote(table.PgName)
        If identityInsert Then
            ' an explicit value above the current identity becomes the current one; a lower one leaves it (and the seed) as it was
            s.PgExec("SELECT setval(q.seq, x.m) FROM (SELECT pg_get_serial_sequence('" & tn.Replace("'", "''") & "', '" & table.IdentityColumn.PgName.Replace("'", "''") & "') AS seq) q " &
                     "JOIN pg_sequences p ON format('%I.%I', p.schemaname, p.sequencename) = q.seq, (SELECT max(" & idc & ") AS m FROM " & tn & ") x " &
                     "WHERE x.m > COALESCE(p.last_value, p.start_value - p.increment_by)")
        Else
            Using cmd As New NpgsqlCommand("SELECT lastval()", s.Conn)
                s.LastIdentity = Convert.ToInt64(cmd.ExecuteScalar())
            End Using
        End If
    End Sub

    ''' <summary>Columns of a table (also a temp table or table variable) that an insert without a column list fills.</summary>
    Public Shared Function PgColumns(ByVal s As Session, ByVal pgTable As String) As List(Of String)
        Dim r As New List(Of String)
        Using cmd As New NpgsqlCommand("SELECT attname FROM pg_attribute WHERE attrelid = $1::regclass AND attnum > 0 AND NOT attisdropped AND attidentity = '' ORDER BY attnum", s.Conn)
            cmd.Parameters.AddWithValue(pgTable)
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    r.Add(rd.GetString(0))
                End While
            End Using
        End Using
        Return r
    End Function

    ''' <summary>Inserts rows by position into the given columns (bulk copy, INSERT ... EXEC).</summary>
    Public Shared Function InsertRows(ByVal s As Session, ByVal pgTable As String, ByVal cols As List(Of String), ByVal rows As List(Of Object())) As Integer
        If rows.Count = 0 Then Return 0
        Dim total = 0
        Dim colList = String.Join(", ", cols.Select(Function(c) Translator.Quote(c)))
        For start = 0 To rows.Count - 1 Step 200
            Dim tr As New Translation
            Dim sb As New StringBuilder("INSERT INTO " & pgTable & " (" & colList & ") VALUES ")
            For r = start To Math.Min(rows.Count, start + 200) - 1
                If r > start Then sb.Append(", ")
                sb.Append("(")
                For c = 0 To cols.Count - 1
                    If c > 0 Then sb.Append(", ")
                    Dim v = rows(r)(c)
                    Dim p As New NpgsqlParameter With {.NpgsqlDbType = NpgsqlTypes.NpgsqlDbType.Unknown}
                    p.Value = If(v Is Nothing OrElse TypeOf v Is DBNull, CObj(DBNull.Value), CObj(TextOf(v)))
                    tr.Params.Add(p)
                    sb.Append("$" & tr.Params.Count)
                Next
                sb.Append(")")
            Next
            tr.Sql = sb.ToString()
            total += s.RunPg(tr).Affected
        Next
        Return total
    End Function

    ''' <summary>The table an UPDATE/DELETE with FROM changes (PostgreSQL text) and the name its row is known by in
    ''' the FROM clause: the alias of that name, else the table itself (a table variable too).</summary>
    Private Shared Function TargetRef(ByVal target As TableReference, ByVal from As FromClause, ByVal f As Frame, ByRef realTable As String) As String
        Dim name = BaseName(target)
        For Each n In AllNamed(from)
            If n.Alias IsNot Nothing AndAlso String.Equals(n.Alias.Value, name, StringComparison.OrdinalIgnoreCase) Then
                realTable = PgTableName(n, f)
                Return Translator.Quote(n.Alias.Value)
            End If
        Next
        For Each n In AllNamed(from)
            If String.Equals(BaseName(n), name, StringComparison.OrdinalIgnoreCase) Then
                realTable = PgTableName(n, f)
                Return If(n.Alias IsNot Nothing, Translator.Quote(n.Alias.Value), realTable)
            End If
        Next
        realTable = PgTableName(target, f)
        Return realTable
    End Function

    Private Shared Function BaseName(ByVal t As TableReference) As String
        If TypeOf t Is VariableTableReference Then Return CType(t, VariableTableReference).Variable.Name
        Return CType(t, NamedTableReference).SchemaObject.BaseIdentifier.Value
    End Function

    Private Shared Function PgTableName(ByVal t As TableReference, ByVal f As Frame) As String
        If TypeOf t Is VariableTableReference Then
            Dim tv = f.TableVariable(BaseName(t))
            If tv Is Nothing Then Throw New TsqlException(1087, 15, "Must declare the table variable """ & BaseName(t) & """.")
            Return tv
        End If
        Return Translator.Quote(BaseName(t))
    End Function

    Private Shared Iterator Function AllNamed(ByVal from As FromClause) As IEnumerable(Of TableReferenceWithAlias)
        Dim stack As New Stack(Of TableReference)(from.TableReferences.Reverse())
        While stack.Count > 0
            Dim t = stack.Pop()
            If TypeOf t Is NamedTableReference OrElse TypeOf t Is VariableTableReference Then
                Yield CType(t, TableReferenceWithAlias)
            ElseIf TypeOf t Is JoinTableReference Then
                stack.Push(CType(t, JoinTableReference).SecondTableReference)
                stack.Push(CType(t, JoinTableReference).FirstTableReference)
            End If
        End While
    End Function

    Private Shared Sub ExecUpdate(ByVal s As Session, ByVal st As UpdateStatement, ByVal f As Frame)
        Dim spec = st.UpdateSpecification
        Dim tr = Translator.TranslateWith(st, f, Function(t)
                                                     Dim sets As New List(Of String)
                                                     Dim varSets As New List(Of AssignmentSetClause)
                                                     For Each c In spec.SetClauses
                                                         Dim a = TryCast(c, AssignmentSetClause)
                                                         If a Is Nothing Then Throw New TsqlException(102, 15, "Unsupported SET clause.")
                                                         If a.Column Is Nothing Then Throw New TsqlException(102, 15, "SET @variable in UPDATE is not supported by the stand-in.")
                                                         Dim value = t.Emit(a.NewValue)
                                                         Dim col = Translator.Quote(a.Column.MultiPartIdentifier.Identifiers.Last().Value)
                                                         ' Only += and -= combine with the column's value, so
                                                         ' *=, /= and the other compound operators simply
                                                         ' assign the new value. SQL Server applies each of
                                                         ' those operators.
                                                         Select Case a.AssignmentKind
                                                             Case AssignmentKind.AddEquals : value = col & " + " & value
                                                             Case AssignmentKind.SubtractEquals : value = col & " - " & value
                                                         End Select
                                                         sets.Add(col & " = " & value)
                                                     Next
                                                     Dim sql = If(st.WithCtesAndXmlNamespaces IsNot Nothing, t.Emit(st.WithCtesAndXmlNamespaces) & " ", "")
                                                     If spec.FromClause Is Nothing Then
                                                         sql &= "UPDATE " & t.Emit(spec.Target) & " SET " & String.Join(", ", sets)
                                                         If spec.WhereClause IsNot Nothing Then sql &= " " & t.Emit(spec.WhereClause)
                                                         Return sql
                                                     End If
                                                     Dim real As String = Nothing
                                                     Dim ref = TargetRef(spec.Target, spec.FromClause, f, real)
                                                     sql &= "UPDATE " & real & " AS tsql_u SET " & String.Join(", ", sets) & " " & t.Emit(spec.FromClause)
                                                     sql &= " WHERE tsql_u.ctid = " & ref & ".ctid"
                                                     If spec.WhereClause IsNot Nothing Then sql &= " AND (" & t.Emit(spec.WhereClause.SearchCondition) & ")"
                                                     Return sql
                                                 End Function)
        Dim res = s.RunPg(tr)
        Done(s, f, res.Affected, CmdUpdate)
    End Sub

    Private Shared Sub ExecDelete(ByVal s As Session, ByVal st As DeleteStatement, ByVal f As Frame)
        Dim spec = st.DeleteSpecification
        Dim tr = Translator.TranslateWith(st, f, Function(t)
                                                     Dim sql = If(st.WithCtesAndXmlNamespaces IsNot Nothing, t.Emit(st.WithCtesAndXmlNamespaces) & " ", "")
                                                     If spec.FromClause Is Nothing Then
                                                         sql &= "DELETE FROM " & t.Emit(spec.Target)
                                                         If spec.WhereClause IsNot Nothing Then sql &= " " & t.Emit(spec.WhereClause)
                                                         Return sql
                                                     End If
                                                     Dim real As String = Nothing
                                                     Dim ref = TargetRef(spec.Target, spec.FromClause, f, real)
                                                     Dim fromText = t.Emit(spec.FromClause).Trim()
                                                     sql &= "DELETE FROM " & real & " AS tsql_u USING " & fromText.Substring(4)
                                                     sql &= " WHERE tsql_u.ctid = " & ref & ".ctid"
                                                     If spec.WhereClause IsNot Nothing Then sql &= " AND (" & t.Emit(spec.WhereClause.SearchCondition) & ")"
                                                     Return sql
                                                 End Function)
        Dim res = s.RunPg(tr)
        Done(s, f, res.Affected, CmdDelete)
    End Sub

    ' ---------- EXEC ----------

    Private Shared Sub ExecExecute(ByVal s As Session, ByVal st As ExecuteStatement, ByVal f As Frame)
        Dim spec = st.ExecuteSpecification
        If TypeOf spec.ExecutableEntity Is ExecutableStringList Then
            Dim sb As New StringBuilder()
            For Each part In CType(spec.ExecutableEntity, ExecutableStringList).Strings
                sb.Append(TextOf(s.EvalScalar(part, f)))
            Next
            Dim inner As New Frame(s, f.ProcName)
            s.RunText(sb.ToString(), inner, False)
            s.DropTableVariables(inner)
            Return
        End If
        Dim pr = CType(spec.ExecutableEntity, ExecutableProcedureReference)
        Dim name As String
        If pr.ProcedureReference.ProcedureVariable IsNot Nothing Then
            name = TextOf(f.GetVariable(pr.ProcedureReference.ProcedureVariable.Name).Value)
        Else
            name = pr.ProcedureReference.ProcedureReference.Name.BaseIdentifier.Value
        End If
        Dim args As New List(Of Arg)
        For Each p In pr.Parameters
            Dim a As New Arg With {.Name = If(p.Variable Is Nothing, Nothing, p.Variable.Name), .IsOutput = p.IsOutput}
            If TypeOf p.ParameterValue Is ColumnReferenceExpression AndAlso CType(p.ParameterValue, ColumnReferenceExpression).ColumnType = Microsoft.SqlServer.TransactSql.ScriptDom.ColumnType.Regular Then
                a.Value = CType(p.ParameterValue, ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Last().Value
            ElseIf TypeOf p.ParameterValue Is DefaultLiteral Then
                a.Value = Nothing
                a.IsDefault = True
            Else
                a.Value = s.EvalScalar(p.ParameterValue, f)
            End If
            args.Add(a)
        Next
        Dim rc = s.CallProcedure(NormalizeName(name), args, f)
        For i = 0 To args.Count - 1
            Dim p = pr.Parameters(i)
            If p.IsOutput AndAlso TypeOf p.ParameterValue Is VariableReference Then
                Dim v = f.GetVariable(CType(p.ParameterValue, VariableReference).Name)
                If v IsNot Nothing Then v.Value = ConvertTo(args(i).Value, v.Type)
            End If
        Next
        If spec.Variable IsNot Nothing Then
            Dim v = f.GetVariable(spec.Variable.Name)
            If v IsNot Nothing Then v.Value = ConvertTo(rc, v.Type)
        End If
    End Sub

    Public Shared Function NormalizeName(ByVal name As String) As String
        Return Session.NormalizeProcName(name)
    End Function
End Class
