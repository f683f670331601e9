' Part of the SQL Server stand-in: the databases (one PostgreSQL database each) and what the stand-in knows
' of their tables: the spelling of names, identity columns, column order.
Imports Npgsql

''' <summary>
''' Keeps one PostgreSQL database per T-SQL database, each copied from tsql_template; EnsureServer
''' builds that template once from compat.sql. UpdateCatalog reruns catalog.sql only when the first
''' 16 hex digits of its SHA-256 differ from the comment stored on schema tsql_sys, and it skips any
''' database whose name it has already recorded. Load reads tables and views of the public schema
''' (except names starting tsql_) with their columns into a per-database cache, keyed by lower-cased
''' PostgreSQL name and by oid; each ColumnInfo carries a domain's base type. Invalidate drops one
''' database's cache, and DropDatabase calls it after the drop.
''' </summary>
Public Class TableInfo
    Public Name As String          ' spelling
    Public PgName As String
    Public Oid As UInteger
    Public IsView As Boolean
    Public Columns As New List(Of ColumnInfo)
    Public ReadOnly Property IdentityColumn As ColumnInfo
        Get
            Return Columns.FirstOrDefault(Function(c) c.IsIdentity)
        End Get
    End Property
End Class

Public Class ColumnInfo
    Public Name As String
    Public PgName As String
    Public AttNum As Integer
    Public PgType As String        ' format_type of the base type, e.g. "character varying(20)"
    Public TypeName As String      ' the type as declared: domain name or base type
    Public IsDomain As Boolean
    Public IsIdentity As Boolean
    Public NotNull As Boolean
    Public DefaultExpr As String
End Class

Public Class Catalog
    Private Shared ReadOnly lockObj As New Object
    Private Shared ReadOnly tables As New Dictionary(Of String, Dictionary(Of String, TableInfo))(StringComparer.OrdinalIgnoreCase)
    Private Shared ReadOnly byOid As New Dictionary(Of String, Dictionary(Of UInteger, TableInfo))(StringComparer.OrdinalIgnoreCase)

    Public Shared Sub EnsureServer()
        Using c As New NpgsqlConnection(Settings.PgConnectionString("postgres"))
            c.Open()
            Dim exists = Scalar(c, "SELECT count(*) FROM pg_database WHERE datname = 'tsql_template'")
            If CInt(exists) = 0 Then
                Exec(c, "CREATE DATABASE tsql_template")
                Using t As New NpgsqlConnection(Settings.PgConnectionString("tsql_template"))
                    t.Open()
                    Try
                        Exec(t, Resource("compat.sql"))
                        UpdateCatalog(t)
                    Catch
                        t.Close()
                        NpgsqlConnection.ClearAllPools()
                        Exec(c, "DROP DATABASE tsql_template")
                        Throw
                    End Try
                End Using
            End If
            ' new databases start with the catalog views of this build
            Using t As New NpgsqlConnection(Settings.PgConnectionString("tsql_template"))
                t.Open()
                UpdateCatalog(t)
            End Using
            If FindDatabase("master") Is Nothing Then CreateDatabase("master")
        End Using
    End Sub

    Private Shared Function Resource(ByVal name As String) As String
        Using s = GetType(Catalog).Assembly.GetManifestResourceStream(name)
            Return New IO.StreamReader(s).ReadToEnd()
        End Using
    End Function

    Private Shared ReadOnly catalogChecked As New HashSet(Of String)

    ''' <summary>Makes the catalog views of a database those of this build (catalog.sql, marked by its hash).</summary>
    Public Shared Sub UpdateCatalog(ByVal c As NpgsqlConnection)
        SyncLock catalogChecked
            If catalogChecked.Contains(c.Database) Then Return
        End SyncLock
        Dim script = Resource("catalog.sql")
        Dim hash = Convert.ToHexString(Security.Cryptography.SHA256.HashData(Text.Encoding.UTF8.GetBytes(script))).Substring(0, 16)
        Dim current = Scalar(c, "SELECT obj_description(oid, 'pg_namespace') FROM pg_namespace WHERE nspname = 'tsql_sys'")
        If Not hash.Equals(If(TypeOf current Is String, CStr(current), "")) Then
            Using tx = c.BeginTransaction()
                Exec(c, script & "; COMMENT ON SCHEMA tsql_sys IS '" & hash & "'")
                tx.Commit()
            End Using
        End If
        SyncLock catalogChecked
            catalogChecked.Add(c.Database)
        End SyncLock
    End Sub

    Public Shared Function Scalar(ByVal c As NpgsqlConnection, ByVal sql As String) As Object
        Using cmd As New NpgsqlCommand(sql, c)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Shared Sub Exec(ByVal c As NpgsqlConnection, ByVal sql As String)
        Using cmd As New NpgsqlCommand(sql, c)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The database's name as stored, looked up without regard to case; Nothing when there is none.</summary>
    Public Shared Function FindDatabase(ByVal name As String) As String
        Using c As New NpgsqlConnection(Settings.PgConnectionString("postgres"))
            c.Open()
            Using cmd As New NpgsqlCommand("SELECT datname FROM pg_database WHERE lower(datname) = lower($1) AND datname NOT IN ('postgres', 'template0', 'template1', 'tsql_template')", c)
                cmd.Parameters.AddWithValue(name)
                Dim r = cmd.ExecuteScalar()
                Return If(r Is Nothing, Nothing, CStr(r))
            End Using
        End Using
    End Function

    Private Shared ReadOnly createLock As New Object

    ''' <summary>CREATE DATABASE copies the template, which PostgreSQL allows one copy at a time: others wait.</summary>
    Public Shared Sub CreateDatabase(ByVal name As String)
        SyncLock createLock
            Using t As New NpgsqlConnection(Settings.PgConnectionString("tsql_template"))
                NpgsqlConnection.ClearPool(t)
            End Using
            Using c As New NpgsqlConnection(Settings.PgConnectionString("postgres"))
                c.Open()
                For attempt = 1 To 40
                    Try
                        Exec(c, "CREATE DATABASE " & QuoteDb(name) & " TEMPLATE tsql_template")
                        Return
                    Catch ex As PostgresException When ex.SqlState = "55006" AndAlso attempt < 40
                        Threading.Thread.Sleep(250)
                    End Try
                Next
            End Using
        End SyncLock
    End Sub

    Public Shared Sub DropDatabase(ByVal name As String)
        NpgsqlConnection.ClearAllPools()
        Using c As New NpgsqlConnection(Settings.PgConnectionString("postgres"))
            c.Open()
            ' WITH (FORCE) makes PostgreSQL end other sessions on the database before dropping it,
            ' whereas SQL Server's DROP DATABASE fails while the database is in use.
            Exec(c, "DROP DATABASE " & QuoteDb(name) & " WITH (FORCE)")
        End Using
        Invalidate(name)
        Engine.ClearProcedureCache()
    End Sub

    Public Shared Function QuoteDb(ByVal name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    Public Shared Sub Invalidate(ByVal db As String)
        SyncLock lockObj
            tables.Remove(db)
            byOid.Remove(db)
        End SyncLock
    End Sub

    Public Shared Function Table(ByVal conn As NpgsqlConnection, ByVal db As String, ByVal name As String) As TableInfo
        Dim m = Load(conn, db)
        Dim t As TableInfo = Nothing
        If m.TryGetValue(name.ToLowerInvariant(), t) Then Return t
        Return Nothing
    End Function

    Public Shared Function TableByOid(ByVal conn As NpgsqlConnection, ByVal db As String, ByVal oid As UInteger) As TableInfo
        Load(conn, db)
        SyncLock lockObj
            Dim m As Dictionary(Of UInteger, TableInfo) = Nothing
            Dim t As TableInfo = Nothing
            If byOid.TryGetValue(db, m) AndAlso m.TryGetValue(oid, t) Then Return t
        End SyncLock
        Return Nothing
    End Function

    Public Shared Function AllTables(ByVal conn As NpgsqlConnection, ByVal db As String) As List(Of TableInfo)
        Return Load(conn, db).Values.ToList()
    End Function

    Private Shared Function Load(ByVal conn As NpgsqlConnection, ByVal db As String) As Dictionary(Of String, TableInfo)
        SyncLock lockObj
            Dim m As Dictionary(Of String, TableInfo) = Nothing
            If tables.TryGetValue(db, m) Then Return m
        End SyncLock
        Dim result As New Dictionary(Of String, TableInfo)
        Dim oids As New Dictionary(Of UInteger, TableInfo)
        Const sql = "SELECT c.oid, c.relname, coalesce(obj_description(c.oid, 'pg_class'), c.relname), c.relkind = 'v', " &
            "a.attnum, a.attname, coalesce(col_description(c.oid, a.attnum), a.attname), " &
            "format_type(coalesce(nullif(t.typbasetype, 0), a.atttypid), coalesce(nullif(t.typtypmod, -1), a.atttypmod)), " &
            "t.typtype = 'd', t.typname, a.attidentity <> '', a.attnotnull, pg_get_expr(d.adbin, d.adrelid) " &
            "FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace JOIN pg_attribute a ON a.attrelid = c.oid AND a.attnum > 0 AND NOT a.attisdropped " &
            "JOIN pg_type t ON t.oid = a.atttypid LEFT JOIN pg_attrdef d ON d.adrelid = c.oid AND d.adnum = a.attnum " &
            "WHERE n.nspname = 'public' AND c.relkind IN ('r', 'v') AND c.relname NOT LIKE 'tsql\_%' ORDER BY c.oid, a.attnum"
        Using cmd As New NpgsqlCommand(sql, conn)
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Dim oid = r.GetFieldValue(Of UInteger)(0)
                    Dim t As TableInfo = Nothing
                    If Not oids.TryGetValue(oid, t) Then
                        t = New TableInfo With {.Oid = oid, .PgName = r.GetString(1), .Name = r.GetString(2), .IsView = r.GetBoolean(3)}
                        oids(oid) = t
                        result(t.PgName.ToLowerInvariant()) = t
                    End If
                    t.Columns.Add(New ColumnInfo With {.AttNum = r.GetInt16(4), .PgName = r.GetString(5), .Name = r.GetString(6),
                        .PgType = r.GetString(7), .IsDomain = r.GetBoolean(8), .TypeName = r.GetString(9), .IsIdentity = r.GetBoolean(10),
                        .NotNull = r.GetBoolean(11), .DefaultExpr = If(r.IsDBNull(12), Nothing, r.GetString(12))})
                End While
            End Using
        End Using
        SyncLock lockObj
            tables(db) = result
            byOid(db) = oids
        End SyncLock
        Return result
    End Function
End Class
