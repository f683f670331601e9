' Part of the SQL Server stand-in: calling stored procedures (the database's own and the system ones the
' program uses: sp_executesql, sp_attach_db, sp_detach_db, sp_addtype), bulk copy, and the database file
' (a T-SQL script) that attach reads and detach writes.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.IO
Imports Microsoft.SqlServer.TransactSql.ScriptDom
Imports Npgsql

Partial Public Class Engine

    Private Shared Function ArgValue(ByVal args As List(Of Arg), ByVal name As String, ByVal position As Integer) As Object
        Dim a = args.FirstOrDefault(Function(x) x.Name IsNot Nothing AndAlso String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
        If a Is Nothing AndAlso position < args.Count AndAlso args(position).Name Is Nothing Then a = args(position)
        Return If(a Is Nothing, Nothing, a.Value)
    End Function

    Partial Public Class Session
        Public Function CallProcedure(ByVal name As String, ByVal args As List(Of Arg), ByVal caller As Frame) As Integer
            Select Case name.ToLowerInvariant()
                Case "sp_executesql"
                    Dim stmt = TextOf(args(0).Value)
                    Dim decl = If(args.Count > 1, TextOf(args(1).Value), "")
                    Dim f As New Frame(Me, caller.ProcName)
                    Dim declared = ParseParamDeclarations(decl)
                    For i = 0 To declared.Count - 1
                        Dim d = declared(i)
                        Dim v = ArgValue(args.Skip(2).ToList(), d.Item1, i)
                        f.Vars(d.Item1) = New Variable(ColTypeOf(d.Item2), ConvertTo(If(v, DBNull.Value), ColTypeOf(d.Item2)))
                    Next
                    RunText(stmt, f, False)
                    For Each a In args.Skip(2)
                        If a.IsOutput AndAlso a.Name IsNot Nothing AndAlso f.Vars.ContainsKey(a.Name) Then a.Value = f.Vars(a.Name).Value
                    Next
                    DropTableVariables(f)
                    Return 0
                ' Only @dbname and @filename1 are read here, and the file is run as a T-SQL script
                ' in a newly created database. SQL Server's sp_attach_db instead attaches data and
                ' log files and accepts up to sixteen file names.
                Case "sp_attach_db"
                    AttachDatabase(Me, TextOf(ArgValue(args, "@dbname", 0)), TextOf(ArgValue(args, "@filename1", 1)))
                    Return 0
                ' Detach here also writes the database out as a T-SQL script before dropping it.
                ' The script goes to the file it was attached from, or else to a fixed directory.
                ' SQL Server's sp_detach_db leaves the database files as they are.
                Case "sp_detach_db"
                    DetachDatabase(Me, TextOf(ArgValue(args, "@dbname", 0)))
                    Return 0
                ' Only @typename and @phystype are read, so sp_addtype's @nulltype and @owner
                ' arguments are ignored in this stub.
                Case "sp_addtype"
                    AddType(Me, TextOf(ArgValue(args, "@typename", 0)), TextOf(ArgValue(args, "@phystype", 1)))
                    Return 0
                Case "sp_tablecollations_100", "sp_tablecollations_90", "sp_tablecollations"
                    TableCollations(Me, TextOf(ArgValue(args, "@object", 0)), caller)
                    Return 0
            End Select
            Dim def = LoadProcedure(Me, name)
            Dim f2 As New Frame(Me, def.ProcedureReference.Name.BaseIdentifier.Value)
            Dim declaredNames As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For i = 0 To def.Parameters.Count - 1
                Dim p = def.Parameters(i)
                Dim pname = p.VariableName.Value
                declaredNames.Add(pname)
                Dim t = ColTypeOfRef(p.DataType, Me)
                Dim a = args.FirstOrDefault(Function(x) x.Name IsNot Nothing AndAlso String.Equals(x.Name, pname, StringComparison.OrdinalIgnoreCase))
                If a Is Nothing AndAlso i < args.Count AndAlso args(i).Name Is Nothing Then a = args(i)
                Dim value As Object
                If a Is Nothing OrElse a.IsDefault Then
                    If p.Value Is Nothing Then
                        Throw New TsqlException(201, 16, "Procedure or function '" & f2.ProcName & "' expects parameter '" & pname & "', which was not supplied.")
                    End If
                    value = EvalScalar(p.Value, f2)
                Else
                    value = a.Value
                End If
                f2.Vars(pname) = New Variable(t, ConvertTo(value, t))
            Next
            For Each a In args
                If a.Name IsNot Nothing AndAlso Not declaredNames.Contains(a.Name) Then
                    Throw New TsqlException(8145, 16, a.Name & " is not a parameter for procedure " & f2.ProcName & ".")
                End If
            Next
            Dim savedNoCount = NoCount
            Try
                ExecList(Me, def.StatementList, f2)
            Finally
                NoCount = savedNoCount
                DropTableVariables(f2)
            End Try
            For i = 0 To def.Parameters.Count - 1
                Dim p = def.Parameters(i)
                If p.Modifier <> ParameterModifier.Output Then Continue For
                Dim pname = p.VariableName.Value
                Dim a = args.FirstOrDefault(Function(x) x.Name IsNot Nothing AndAlso String.Equals(x.Name, pname, StringComparison.OrdinalIgnoreCase))
                If a Is Nothing AndAlso i < args.Count AndAlso args(i).Name Is Nothing Then a = args(i)
                If a IsNot Nothing AndAlso a.IsOutput Then a.Value = f2.Vars(pname).Value : a.Type = f2.Vars(pname).Type
            Next
            Return f2.ReturnValue
        End Function
    End Class

    ''' <summary>"@a int, @b nvarchar(10) OUTPUT" as (name, type) pairs.</summary>
    Private Shared Function ParseParamDeclarations(ByVal decl As String) As List(Of Tuple(Of String, String))
        Dim r As New List(Of Tuple(Of String, String))
        Dim depth = 0, start = 0
        Dim parts As New List(Of String)
        For i = 0 To decl.Length - 1
            If decl(i) = "("c Then depth += 1
            If decl(i) = ")"c Then depth -= 1
            If decl(i) = ","c AndAlso depth = 0 Then parts.Add(decl.Substring(start, i - start)) : start = i + 1
        Next
        If decl.Trim() <> "" Then parts.Add(decl.Substring(start))
        For Each p In parts
            Dim m = Regex.Match(p.Trim(), "^(@\w+)\s+(.+?)(\s+(OUTPUT|OUT))?(\s*=.*)?$", RegexOptions.IgnoreCase)
            If m.Success Then r.Add(Tuple.Create(m.Groups(1).Value, m.Groups(2).Value.Trim()))
        Next
        Return r
    End Function

    ' ---------- bulk copy ----------

    ''' <summary>sp_tablecollations_100: one row per column of the bulk copy's target table.</summary>
    Private Shared Sub TableCollations(ByVal s As Session, ByVal obj As String, ByVal f As Frame)
        Dim name = Session.NormalizeProcName(obj)
        Dim t = Catalog.Table(s.Conn, s.Db, name)
        If t Is Nothing Then Throw New TsqlException(208, 16, "Invalid object name '" & name & "'.")
        Dim cols As New List(Of ResultColumn) From {
            New ResultColumn With {.Name = "colid", .Type = New ColType("int", 4)},
            New ResultColumn With {.Name = "name", .Type = New ColType("nvarchar", 128)},
            New ResultColumn With {.Name = "tds_collation_100", .Type = New ColType("varbinary")},
            New ResultColumn With {.Name = "collation_100", .Type = New ColType("nvarchar", 128)}}
        Dim rows As New List(Of Object())
        Dim i = 0
        For Each c In t.Columns
            i += 1
            ' Every character column reports the fixed collation SQL_Latin1_General_CP1_CI_AS,
            ' while SQL Server reports each column's own collation.
            Dim isChar = c.PgType.StartsWith("character") OrElse c.PgType = "text"
            rows.Add(New Object() {i, c.Name, If(isChar, CObj(TdsWriter.Collation), DBNull.Value), If(isChar, CObj("SQL_Latin1_General_CP1_CI_AS"), DBNull.Value)})
        Next
        s.Sink.SendResult(cols, rows)
        s.Sink.SendDone(True, rows.Count, True, CmdSelect)
    End Sub

    ''' <summary>"INSERT BULK t (cols)" names the target of the bulk load that follows.</summary>
    Public Shared Function TryInsertBulk(ByVal s As Session, ByVal text As String) As Boolean
        ' A WITH clause such as CHECK_CONSTRAINTS, KEEP_NULLS or FIRE_TRIGGERS is matched by the
        ' pattern but has no effect on the load.
        Dim m = Regex.Match(text, "^\s*insert\s+bulk\s+(\S+)\s*\((.*)\)\s*(with\s*\(.*\))?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not m.Success Then Return False
        Dim name = Session.NormalizeProcName(m.Groups(1).Value)
        Dim t = Catalog.Table(s.Conn, s.Db, name)
        If t Is Nothing Then Throw New TsqlException(208, 16, "Invalid object name '" & name & "'.")
        s.BulkTarget = t
        s.BulkColumns = New List(Of String)
        For Each c In Regex.Matches(m.Groups(2).Value, "\[((?:[^\]]|\]\])+)\]\s+[A-Za-z]")
            s.BulkColumns.Add(CType(c, Match).Groups(1).Value.Replace("]]", "]"))
        Next
        Return True
    End Function

    Public Shared Sub BulkInsert(ByVal s As Session, ByVal rows As List(Of Object()))
        If s.BulkTarget Is Nothing Then Throw New TsqlException(4022, 16, "Bulk load data was expected but not sent.")
        Dim cols = s.BulkColumns
        Dim n = InsertRows(s, Translator.Quote(s.BulkTarget.PgName), cols, rows)
        AfterInsert(s, s.BulkTarget, cols.Any(Function(c) s.BulkTarget.IdentityColumn IsNot Nothing AndAlso String.Equals(c, s.BulkTarget.IdentityColumn.Name, StringComparison.OrdinalIgnoreCase)), n)
        s.BulkTarget = Nothing
        s.Sink.SendDone(False, n, True, CmdInsert)
    End Sub

    ' ---------- the database file ----------

    Private Shared Function LocalPath(ByVal file As String) As String
        If IO.File.Exists(file) Then Return file
        Return file.Replace("\"c, "/"c)
    End Function

    Public Shared Sub AttachDatabase(ByVal s As Session, ByVal name As String, ByVal file As String)
        If Catalog.FindDatabase(name) IsNot Nothing Then Throw New TsqlException(1801, 16, "Database '" & name & "' already exists. Choose a different database name.")
        Dim path = LocalPath(file)
        If Not IO.File.Exists(path) Then
            Throw New TsqlException(5120, 16, "Unable to open the physical file """ & file & """. Operating system error 2: ""2(The system cannot find the file specified.)"".")
        End If
        Dim script = IO.File.ReadAllText(path)
        Catalog.CreateDatabase(name)
        Dim ns As Session = Nothing
        Try
            ns = New Session(name, New NullSink())
            ns.NoCount = True
            ns.RunText(script, New Frame(ns, Nothing), False)
            ns.PgExec("CREATE TABLE tsql_file (path text); INSERT INTO tsql_file VALUES (" & Lit(IO.Path.GetFullPath(path)) & ")")
            ns.Close()
        Catch ex As Exception
            If ns IsNot Nothing Then ns.Close()
            Catalog.DropDatabase(name)
            ClearProcedureCache()
            If TypeOf ex Is TsqlException Then Throw New TsqlException(5120, 16, "Attach of '" & file & "' failed: " & ex.Message)
            Throw
        End Try
        Catalog.Invalidate(name)
        ClearProcedureCache()
    End Sub

    Public Shared Sub DetachDatabase(ByVal s As Session, ByVal name As String)
        Dim db = Catalog.FindDatabase(name)
        If db Is Nothing OrElse db = "master" Then Throw New TsqlException(15010, 16, "The database '" & name & "' does not exist. Supply a valid database name.")
        If String.Equals(s.Db, db, StringComparison.OrdinalIgnoreCase) Then Throw New TsqlException(3703, 16, "Cannot detach the database '" & name & "' because it is currently in use.")
        Dim ns As New Session(db, New NullSink())
        Dim script As String, path As String
        Try
            script = ScriptDatabase(ns)
            path = CStr(Catalog.Scalar(ns.Conn, "SELECT (SELECT path FROM tsql_file LIMIT 1) WHERE to_regclass('tsql_file') IS NOT NULL"))
        Finally
            ns.Close()
        End Try
        If String.IsNullOrEmpty(path) Then path = IO.Path.Combine("/var/tmp/sqlserver-standin", db & ".mdf")
        IO.File.WriteAllText(path, script)
        Catalog.DropDatabase(db)
        ClearProcedureCache()
    End Sub

    Private Shared Function TsqlType(ByVal c As ColumnInfo, ByVal types As Dictionary(Of String, String)) As String
        If c.IsDomain Then
            Dim sp As String = Nothing
            If types.TryGetValue(c.TypeName, sp) Then Return "[" & sp & "]"
        End If
        Dim t = c.PgType
        Dim m = Regex.Match(t, "^([a-z ]+?)(\((.*)\))?( without time zone)?$")
        Dim baseName = m.Groups(1).Value.Trim(), args = m.Groups(3).Value
        Select Case baseName
            Case "integer" : Return "int"
            Case "bigint", "smallint", "real", "date" : Return baseName
            Case "boolean" : Return "bit"
            Case "numeric" : Return If(args = "", "decimal(38,10)", "decimal(" & args & ")")
            Case "double precision" : Return "float"
            Case "character varying" : Return If(args = "", "nvarchar(max)", "nvarchar(" & args & ")")
            Case "text" : Return "nvarchar(max)"
            Case "character" : Return "nchar(" & If(args = "", "1", args) & ")"
            Case "timestamp" : Return "datetime"
            Case "uuid" : Return "uniqueidentifier"
            Case "bytea" : Return "varbinary(max)"
            Case "time" : Return "time"
        End Select
        Return "nvarchar(max)"
    End Function

    Private Shared Function TsqlDefault(ByVal expr As String) As String
        Dim e = Regex.Replace(expr, "::[a-z ]+(\(\d+(,\d+)?\))?", "")
        If e = "true" Then Return "1"
        If e = "false" Then Return "0"
        If e.StartsWith("nextval(") Then Return Nothing
        Return e
    End Function

    Private Shared Function TsqlLiteral(ByVal v As Object) As String
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return "NULL"
        If TypeOf v Is String Then Return "N'" & CStr(v).Replace("'", "''") & "'"
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        If TypeOf v Is DateTime Then Return "'" & CDate(v).ToString("yyyy-MM-ddTHH:mm:ss.fff", CultureInfo.InvariantCulture) & "'"
        If TypeOf v Is Guid Then Return "'" & v.ToString() & "'"
        If TypeOf v Is Byte() Then Return "0x" & BitConverter.ToString(CType(v, Byte())).Replace("-", "")
        If TypeOf v Is DateOnly Then Return "'" & CType(v, DateOnly).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture) & "'"
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The database as a T-SQL script (the stand-in's database file).</summary>
    Public Shared Function ScriptDatabase(ByVal s As Session) As String
        Dim sb As New StringBuilder()
        sb.AppendLine("-- Database file of the SQL Server stand-in: a T-SQL script that sp_attach_db runs.")
        Dim types As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Using cmd As New NpgsqlCommand("SELECT name, definition FROM tsql_types ORDER BY name", s.Conn)
            Using r = cmd.ExecuteReader()
                While r.Read()
                    types(r.GetString(0).ToLowerInvariant()) = r.GetString(0)
                    sb.AppendLine("CREATE TYPE [" & r.GetString(0) & "] FROM " & r.GetString(1)).AppendLine("GO")
                End While
            End Using
        End Using
        Catalog.Invalidate(s.Db)
        Dim tables = Catalog.AllTables(s.Conn, s.Db).Where(Function(t) Not t.IsView).OrderBy(Function(t) t.Oid).ToList()
        Dim constraints As New List(Of Tuple(Of UInteger, String, String, Short(), UInteger, Short(), String))
        Using cmd As New NpgsqlCommand("SELECT conrelid, conname, contype::text, conkey, confrelid, confkey, confupdtype::text || confdeltype::text FROM pg_constraint k JOIN pg_namespace n ON n.oid = k.connamespace WHERE n.nspname = 'public' AND contype IN ('p', 'u', 'f') ORDER BY contype DESC, k.oid", s.Conn)
            Using r = cmd.ExecuteReader()
                While r.Read()
                    constraints.Add(Tuple.Create(r.GetFieldValue(Of UInteger)(0), r.GetString(1), r.GetString(2), r.GetFieldValue(Of Short())(3),
                                                 r.GetFieldValue(Of UInteger)(4), If(r.IsDBNull(5), New Short() {}, r.GetFieldValue(Of Short())(5)), r.GetString(6)))
                End While
            End Using
        End Using
        Dim byOid = tables.ToDictionary(Function(t) t.Oid)
        Dim colNames = Function(t As TableInfo, keys As Short()) String.Join(", ", keys.Select(Function(k) "[" & t.Columns.First(Function(c) c.AttNum = k).Name & "]"))
        For Each t In tables
            Dim parts As New List(Of String)
            For Each c In t.Columns
                Dim d = "[" & c.Name & "] " & TsqlType(c, types)
                ' Every identity column is written as IDENTITY(1,1), so a table detached and
                ' attached again does not keep its SQL Server seed and increment.
                If c.IsIdentity Then d &= " IDENTITY(1,1)"
                d &= If(c.NotNull, " NOT NULL", " NULL")
                Dim def = If(c.DefaultExpr Is Nothing, Nothing, TsqlDefault(c.DefaultExpr))
                If def IsNot Nothing AndAlso Not c.IsIdentity Then d &= " DEFAULT (" & def & ")"
                parts.Add(d)
            Next
            For Each k In constraints.Where(Function(x) x.Item1 = t.Oid AndAlso x.Item3 <> "f")
                parts.Add("CONSTRAINT [" & k.Item2 & "] " & If(k.Item3 = "p", "PRIMARY KEY", "UNIQUE") & " (" & colNames(t, k.Item4) & ")")
            Next
            sb.AppendLine("CREATE TABLE [" & t.Name & "] (" & String.Join(", ", parts) & ")").AppendLine("GO")
            ' rows
            Dim rows As New List(Of Object())
            Using cmd As New NpgsqlCommand("SELECT * FROM " & Translator.Quote(t.PgName), s.Conn)
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        Dim row(r.FieldCount - 1) As Object
                        For i = 0 To r.FieldCount - 1
                            row(i) = If(r.IsDBNull(i), DBNull.Value, r.GetValue(i))
                        Next
                        rows.Add(row)
                    End While
                End Using
            End Using
            If rows.Count > 0 Then
                Dim ident = t.IdentityColumn IsNot Nothing
                If ident Then sb.AppendLine("SET IDENTITY_INSERT [" & t.Name & "] ON")
                Dim colList = String.Join(", ", t.Columns.Select(Function(c) "[" & c.Name & "]"))
                For start = 0 To rows.Count - 1 Step 100
                    sb.Append("INSERT INTO [" & t.Name & "] (" & colList & ") VALUES ")
                    For r = start To Math.Min(rows.Count, start + 100) - 1
                        If r > start Then sb.Append(", ")
                        sb.Append("(" & String.Join(", ", rows(r).Select(Function(v) TsqlLiteral(v))) & ")")
                    Next
                    sb.AppendLine()
                Next
                If ident Then sb.AppendLine("SET IDENTITY_INSERT [" & t.Name & "] OFF")
                sb.AppendLine("GO")
            End If
        Next
        For Each k In constraints.Where(Function(x) x.Item3 = "f" AndAlso byOid.ContainsKey(x.Item1) AndAlso byOid.ContainsKey(x.Item5))
            Dim t = byOid(k.Item1), rt = byOid(k.Item5)
            sb.AppendLine("ALTER TABLE [" & t.Name & "] ADD CONSTRAINT [" & k.Item2 & "] FOREIGN KEY (" & colNames(t, k.Item4) & ") REFERENCES [" & rt.Name & "] (" & colNames(rt, k.Item6) & ")" &
                          If(k.Item7(0) = "c"c, " ON UPDATE CASCADE", "") & If(k.Item7(1) = "c"c, " ON DELETE CASCADE", "")).AppendLine("GO")
        Next
        Using cmd As New NpgsqlCommand("SELECT i.relname, t.oid, ix.indisunique, ix.indkey::int2[] FROM pg_index ix JOIN pg_class i ON i.oid = ix.indexrelid JOIN pg_class t ON t.oid = ix.indrelid JOIN pg_namespace n ON n.oid = t.relnamespace " &
                                      "WHERE n.nspname = 'public' AND NOT EXISTS (SELECT 1 FROM pg_constraint k WHERE k.conindid = ix.indexrelid) ORDER BY i.oid", s.Conn)
            Dim idx As New List(Of String)
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Dim toid = r.GetFieldValue(Of UInteger)(1)
                    If Not byOid.ContainsKey(toid) Then Continue While
                    Dim t = byOid(toid)
                    Dim iname = r.GetString(0)
                    If iname.StartsWith(t.PgName & "__") Then iname = iname.Substring(t.PgName.Length + 2)
                    idx.Add("CREATE " & If(r.GetBoolean(2), "UNIQUE ", "") & "INDEX [" & iname & "] ON [" & t.Name & "] (" & colNames(t, r.GetFieldValue(Of Short())(3)) & ")")
                End While
            End Using
            For Each i In idx
                sb.AppendLine(i).AppendLine("GO")
            Next
        End Using
        Using cmd As New NpgsqlCommand("SELECT definition FROM tsql_modules ORDER BY created, name", s.Conn)
            Using r = cmd.ExecuteReader()
                While r.Read()
                    sb.AppendLine(r.GetString(0).TrimEnd()).AppendLine("GO")
                End While
            End Using
        End Using
        Return sb.ToString()
    End Function
End Class
