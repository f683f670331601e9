' Part of the SQL Server stand-in: turns the project's T-SQL (parsed by ScriptDom) into PostgreSQL text.
' Names are kept lower case in PostgreSQL (quoted); their spelling is given back from the query text or from
' the column comments the stand-in writes at CREATE TABLE. Variables become positional parameters.
Imports Microsoft.SqlServer.TransactSql.ScriptDom
Imports Npgsql
Imports NpgsqlTypes

Public Class Translation
    Public Sql As String
    Public Params As New List(Of NpgsqlParameter)
    Public Names As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public SelectNames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
End Class

''' <summary>Looks up variables while translating.</summary>
Public Interface IVariableScope
    Function GetVariable(ByVal name As String) As Engine.Variable
    Function GlobalValue(ByVal name As String) As Object
    Function TableVariable(ByVal name As String) As String
    Function IsBitColumn(ByVal name As String) As Boolean
    Function IsIntColumn(ByVal name As String) As Boolean
End Interface

Public Class Translator
    Private ReadOnly tokens As IList(Of TSqlParserToken)
    Private ReadOnly scope As IVariableScope
    Private ReadOnly result As New Translation
    Private ReadOnly repl As New Dictionary(Of Integer, List(Of TSqlFragment))
    Private ReadOnly busy As New HashSet(Of TSqlFragment)
    Private intoTarget As SchemaObjectName
    Private ReadOnly unionOrder As New HashSet(Of TSqlFragment)
    Private ReadOnly varParams As New Dictionary(Of String, String)
    Private insideInsert As Boolean
    Private ReadOnly literals As New Dictionary(Of Integer, String)

    Private Sub New(ByVal frag As TSqlFragment, ByVal scope As IVariableScope)
        tokens = frag.ScriptTokenStream
        Me.scope = scope
    End Sub

    ''' <summary>Translates a statement or expression.</summary>
    Public Shared Function Translate(ByVal frag As TSqlFragment, ByVal scope As IVariableScope) As Translation
        Dim t As New Translator(frag, scope)
        t.Collect(frag)
        t.result.Sql = t.EmitRange(frag.FirstTokenIndex, frag.LastTokenIndex)
        Return t.result
    End Function

    ''' <summary>Translates several fragments into one text, e.g. "SELECT a, b" for SELECT @x = a, @y = b.</summary>
    Public Shared Function TranslateWith(ByVal frag As TSqlFragment, ByVal scope As IVariableScope, ByVal build As Func(Of Translator, String)) As Translation
        Dim t As New Translator(frag, scope)
        t.Collect(frag)
        t.result.Sql = build(t)
        Return t.result
    End Function

    Public Function Emit(ByVal f As TSqlFragment) As String
        If f Is Nothing Then Return ""
        Return EmitRange(f.FirstTokenIndex, f.LastTokenIndex)
    End Function

    ''' <summary>Writes a string literal as the given text (its value converted for the column it goes into).</summary>
    Public Sub ReplaceLiteral(ByVal lit As StringLiteral, ByVal text As String)
        literals(lit.FirstTokenIndex) = text
    End Sub

    Private Sub Collect(ByVal frag As TSqlFragment)
        Dim v As New Collector(Me)
        frag.Accept(v)
        If TypeOf frag Is InsertStatement Then insideInsert = True
    End Sub

    Private Sub AddRepl(ByVal f As TSqlFragment)
        If f Is Nothing OrElse f.FirstTokenIndex < 0 Then Return
        Dim l As List(Of TSqlFragment) = Nothing
        If Not repl.TryGetValue(f.FirstTokenIndex, l) Then
            l = New List(Of TSqlFragment)
            repl(f.FirstTokenIndex) = l
        End If
        l.Add(f)
    End Sub

    Private Class Collector
        Inherits TSqlFragmentVisitor
        Private ReadOnly t As Translator
        Public Sub New(ByVal t As Translator)
            Me.t = t
        End Sub
        Public Overrides Sub ExplicitVisit(ByVal node As CastCall)
            t.AddRepl(node) : MyBase.ExplicitVisit(node)
        End Sub
        Public Overrides Sub ExplicitVisit(ByVal node As ConvertCall)
            t.AddRepl(node) : MyBase.ExplicitVisit(node)
        End Sub
        Public Overrides Sub ExplicitVisit(ByVal node As FunctionCall)
            Select Case node.FunctionName.Value.ToLowerInvariant()
                Case "isnull", "dateadd", "datediff", "datepart", "datename", "count", "len", "iif", "scope_identity", "char", "object_id",
                     "error_message", "error_number", "error_severity", "error_state", "error_line", "error_procedure"
                    t.AddRepl(node)
            End Select
            MyBase.ExplicitVisit(node)
        End Sub
        Public Overrides Sub ExplicitVisit(ByVal node As IIfCall)
            t.AddRepl(node) : MyBase.ExplicitVisit(node)
        End Sub
        Public Overrides Sub ExplicitVisit(ByVal node As LikePredicate)
            t.AddRepl(node) : MyBase.ExplicitVisit(node)
        End Sub
        Public Overrides Sub ExplicitVisit(ByVal node As SchemaObjectName)
            t.AddRepl(node) : MyBase.ExplicitVisit(node)
        End Sub
        Public Overrides Sub ExplicitVisit(ByVal node As ColumnReferenceExpression)
            If node.MultiPartIdentifier IsNot Nothing AndAlso node.MultiPartIdentifier.Count >= 3 Then t.AddRepl(node)
            MyBase.ExplicitVisit(node)
        End Sub
        Public Overrides Sub ExplicitVisit(ByVal node As QuerySpecification)
            If node.TopRowFilter IsNot Nothing Then t.AddRepl(node)
            For Each e In node.SelectElements
                If TypeOf e Is SelectScalarExpression Then
                    Dim se = CType(e, SelectScalarExpression)
                    If se.ColumnName IsNot Nothing Then
                        Dim a = If(se.ColumnName.ValueExpression IsNot Nothing AndAlso TypeOf se.ColumnName.ValueExpression Is StringLiteral, CType(se.ColumnName.ValueExpression, StringLiteral).Value, If(se.ColumnName.Identifier IsNot Nothing, se.ColumnName.Identifier.Value, se.ColumnName.Value))
                        If a IsNot Nothing AndAlso Not t.result.SelectNames.ContainsKey(a) Then t.result.SelectNames(a) = a
                    ElseIf TypeOf se.Expression Is ColumnReferenceExpression AndAlso CType(se.Expression, ColumnReferenceExpression).MultiPartIdentifier IsNot Nothing Then
                        Dim ids = CType(se.Expression, ColumnReferenceExpression).MultiPartIdentifier.Identifiers
                        Dim a = ids(ids.Count - 1).Value
                        If Not t.result.SelectNames.ContainsKey(a) Then t.result.SelectNames(a) = a
                    End If
                End If
            Next
            MyBase.ExplicitVisit(node)
        End Sub
        Public Overrides Sub ExplicitVisit(ByVal node As SelectStatement)
            If node.Into IsNot Nothing Then t.intoTarget = node.Into
            ' ORDER BY A.col after a UNION: SQL Server matches it to the result's column by name
            If TypeOf node.QueryExpression Is BinaryQueryExpression AndAlso node.QueryExpression.OrderByClause IsNot Nothing Then
                For Each o In node.QueryExpression.OrderByClause.OrderByElements
                    Dim c = TryCast(o.Expression, ColumnReferenceExpression)
                    If c IsNot Nothing AndAlso c.MultiPartIdentifier IsNot Nothing AndAlso c.MultiPartIdentifier.Count >= 2 Then
                        t.unionOrder.Add(c) : t.AddRepl(c)
                    End If
                Next
            End If
            MyBase.ExplicitVisit(node)
        End Sub
        Public Overrides Sub ExplicitVisit(ByVal node As SelectScalarExpression)
            If node.ColumnName IsNot Nothing AndAlso node.ColumnName.ValueExpression IsNot Nothing Then t.AddRepl(node)
            MyBase.ExplicitVisit(node)
        End Sub
    End Class

    ' ---------- emitting ----------

    Public Function EmitRange(ByVal first As Integer, ByVal last As Integer) As String
        Dim sb As New StringBuilder()
        Dim i = first
        While i <= last
            Dim cands As List(Of TSqlFragment) = Nothing
            Dim pick As TSqlFragment = Nothing
            If repl.TryGetValue(i, cands) Then
                For Each c In cands
                    If c.LastTokenIndex <= last AndAlso Not busy.Contains(c) Then
                        If pick Is Nothing OrElse c.LastTokenIndex > pick.LastTokenIndex Then pick = c
                    End If
                Next
            End If
            If pick IsNot Nothing Then
                busy.Add(pick)
                sb.Append(" ").Append(Replace(pick)).Append(" ")
                busy.Remove(pick)
                i = pick.LastTokenIndex + 1
                Continue While
            End If
            i = EmitToken(sb, i, last)
        End While
        Return sb.ToString()
    End Function

    Private Function Significant(ByVal i As Integer, ByVal dirn As Integer) As TSqlParserToken
        Dim j = i + dirn
        While j >= 0 AndAlso j < tokens.Count
            Dim tt = tokens(j).TokenType
            If tt <> TSqlTokenType.WhiteSpace AndAlso tt <> TSqlTokenType.SingleLineComment AndAlso tt <> TSqlTokenType.MultilineComment Then Return tokens(j)
            j += dirn
        End While
        Return Nothing
    End Function

    Private Function SignificantIndex(ByVal i As Integer, ByVal dirn As Integer) As Integer
        Dim j = i + dirn
        While j >= 0 AndAlso j < tokens.Count
            Dim tt = tokens(j).TokenType
            If tt <> TSqlTokenType.WhiteSpace AndAlso tt <> TSqlTokenType.SingleLineComment AndAlso tt <> TSqlTokenType.MultilineComment Then Return j
            j += dirn
        End While
        Return -1
    End Function

    Private Shared ReadOnly Hints As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "NOLOCK", "ROWLOCK", "UPDLOCK", "HOLDLOCK", "TABLOCK", "TABLOCKX", "READPAST", "READUNCOMMITTED", "READCOMMITTED",
        "PAGLOCK", "XLOCK", "SERIALIZABLE", "REPEATABLEREAD", "NOWAIT", "INDEX"}

    Private Shared Function IsComparison(ByVal t As TSqlParserToken) As Boolean
        If t Is Nothing Then Return False
        Select Case t.TokenType
            Case TSqlTokenType.EqualsSign, TSqlTokenType.LessThan, TSqlTokenType.GreaterThan, TSqlTokenType.Bang
                Return True
        End Select
        Return False
    End Function

    Private Function EmitToken(ByVal sb As StringBuilder, ByVal i As Integer, ByVal last As Integer) As Integer
        Dim tok = tokens(i)
        If literals.ContainsKey(i) Then
            sb.Append(literals(i))
            Return i + 1
        End If
        Select Case tok.TokenType
            Case TSqlTokenType.SingleLineComment, TSqlTokenType.MultilineComment
                sb.Append(" ")
            Case TSqlTokenType.WhiteSpace
                sb.Append(tok.Text)
            Case TSqlTokenType.With
                ' table hints: WITH (NOLOCK, ...) are dropped
                Dim j = SignificantIndex(i, 1)
                If j >= 0 AndAlso j <= last AndAlso tokens(j).TokenType = TSqlTokenType.LeftParenthesis Then
                    Dim k = SignificantIndex(j, 1)
                    ' Locking and index hints such as NOLOCK, UPDLOCK, HOLDLOCK, TABLOCKX,
                    ' READPAST and INDEX(...) are dropped here and in the bare "(NOLOCK)" form
                    ' below, so this stub takes none of the locks, waits, skipped rows or index
                    ' choices SQL Server applies for them.
                    If k >= 0 AndAlso Hints.Contains(tokens(k).Text) Then
                        Dim e = k
                        While e <= last AndAlso tokens(e).TokenType <> TSqlTokenType.RightParenthesis
                            e += 1
                        End While
                        Return e + 1
                    End If
                End If
                sb.Append(tok.Text)
            Case TSqlTokenType.LeftParenthesis
                Dim k = SignificantIndex(i, 1)
                If k >= 0 AndAlso k <= last AndAlso Hints.Contains(tokens(k).Text) AndAlso tokens(k).TokenType = TSqlTokenType.Identifier Then
                    Dim p = Significant(i, -1)
                    If p IsNot Nothing AndAlso (p.TokenType = TSqlTokenType.Identifier OrElse p.TokenType = TSqlTokenType.QuotedIdentifier) Then
                        Dim e = k
                        While e <= last AndAlso tokens(e).TokenType <> TSqlTokenType.RightParenthesis
                            e += 1
                        End While
                        Return e + 1
                    End If
                End If
                sb.Append("(")
            Case TSqlTokenType.UnicodeStringLiteral
                sb.Append(tok.Text.Substring(1))
            Case TSqlTokenType.AsciiStringLiteral
                Dim p = Significant(i, -1)
                If tok.Text = "''" AndAlso ComparedWithIntColumn(i) Then
                    ' T-SQL converts '' to 0 when it meets an int column
                    sb.Append("'0'")
                ElseIf p IsNot Nothing AndAlso p.TokenType = TSqlTokenType.As Then
                    Dim aliasName = tok.Text.Substring(1, tok.Text.Length - 2).Replace("''", "'")
                    sb.Append(Quote(aliasName))
                Else
                    sb.Append(tok.Text)
                End If
            Case TSqlTokenType.Variable
                sb.Append(EmitVariable(i, tok.Text))
            Case TSqlTokenType.Identifier, TSqlTokenType.QuotedIdentifier
                Dim name = Unbracket(tok.Text)
                If name.StartsWith("@@") Then
                    sb.Append(AddParam(scope.GlobalValue(name), Nothing, True))
                ElseIf name.StartsWith("@") Then
                    sb.Append(EmitVariable(i, name))
                Else
                    Dim n = Significant(i, 1)
                    If n IsNot Nothing AndAlso n.TokenType = TSqlTokenType.LeftParenthesis AndAlso tok.TokenType = TSqlTokenType.Identifier Then
                        sb.Append(FunctionName(name))
                    Else
                        sb.Append(Ident(name))
                    End If
                End If
            Case TSqlTokenType.Plus
                sb.Append("+")
            Case TSqlTokenType.Semicolon
                sb.Append(" ")
            Case Else
                sb.Append(tok.Text)
        End Select
        Return i + 1
    End Function

    Private Function EmitVariable(ByVal i As Integer, ByVal name As String) As String
        If name.StartsWith("@@") Then Return AddParam(scope.GlobalValue(name), Nothing, True)
        Dim tv = scope.TableVariable(name)
        If tv IsNot Nothing Then Return tv
        Dim v = scope.GetVariable(name)
        If v Is Nothing Then Throw New TsqlException(137, 15, "Must declare the scalar variable """ & name & """.")
        Dim p = Significant(i, -1)
        Dim n = Significant(i, 1)
        Dim untyped = IsComparison(p) OrElse IsComparison(n) OrElse
            ((p IsNot Nothing AndAlso (p.TokenType = TSqlTokenType.LeftParenthesis OrElse p.TokenType = TSqlTokenType.Comma)) AndAlso
             (n IsNot Nothing AndAlso (n.TokenType = TSqlTokenType.RightParenthesis OrElse n.TokenType = TSqlTokenType.Comma)) AndAlso insideInsert) OrElse
            (p IsNot Nothing AndAlso p.TokenType = TSqlTokenType.In)
        If untyped AndAlso v.Type.Kind = "bit" Then untyped = False
        ' numbers keep their type: PostgreSQL converts between numeric types itself (a decimal into an int column)
        Dim val = v.Value
        If TypeOf val Is Integer OrElse TypeOf val Is Long OrElse TypeOf val Is Short OrElse TypeOf val Is Decimal OrElse TypeOf val Is Double OrElse TypeOf val Is Single Then untyped = False
        If untyped AndAlso TypeOf val Is String AndAlso CStr(val) = "" AndAlso ComparedWithIntColumn(i) Then Return AddParam("0", v.Type, False)
        ' the same variable in the same context is one parameter, so that PostgreSQL sees a GROUP BY expression as the SELECT's
        Dim key = name.ToLowerInvariant() & "|" & untyped & "|" & If(p Is Nothing, "", p.Text) & "|" & If(n Is Nothing, "", n.Text)
        Dim prm As String = Nothing
        If Not varParams.TryGetValue(key, prm) Then
            prm = AddParam(v.Value, v.Type, Not untyped)
            varParams(key) = prm
        End If
        Return prm
    End Function

    Private Function ComparedWithIntColumn(ByVal i As Integer) As Boolean
        Dim p = SignificantIndex(i, -1), n = SignificantIndex(i, 1)
        Dim col = -1
        If p >= 0 AndAlso IsComparison(tokens(p)) Then
            col = SignificantIndex(p, -1)
            If col >= 0 AndAlso IsComparison(tokens(col)) Then col = SignificantIndex(col, -1)
        ElseIf n >= 0 AndAlso IsComparison(tokens(n)) Then
            col = SignificantIndex(n, 1)
            If col >= 0 AndAlso IsComparison(tokens(col)) Then col = SignificantIndex(col, 1)
        End If
        If col < 0 Then Return False
        Dim t = tokens(col)
        If t.TokenType <> TSqlTokenType.Identifier AndAlso t.TokenType <> TSqlTokenType.QuotedIdentifier Then Return False
        Return scope.IsIntColumn(Unbracket(t.Text))
    End Function

    ''' <summary>Adds a parameter; typed ones carry their PostgreSQL type, the others are left for the server to infer.</summary>
    Public Function AddParam(ByVal value As Object, ByVal t As ColType, ByVal typed As Boolean) As String
        Dim p As New NpgsqlParameter()
        If t Is Nothing Then t = Engine.ColTypeOfValue(value)
        Dim isNull = value Is Nothing OrElse TypeOf value Is DBNull
        If Not typed Then
            p.NpgsqlDbType = NpgsqlDbType.Unknown
            p.Value = If(isNull, CObj(DBNull.Value), CObj(Engine.TextOf(value)))
            result.Params.Add(p)
            Return "$" & result.Params.Count
        End If
        p.Value = If(isNull, CObj(DBNull.Value), Engine.ConvertTo(value, t))
        Select Case t.Kind
            Case "int" : p.NpgsqlDbType = If(t.Size = 8, NpgsqlDbType.Bigint, If(t.Size <= 2, NpgsqlDbType.Smallint, NpgsqlDbType.Integer))
                If Not isNull Then p.Value = If(t.Size = 8, CObj(Convert.ToInt64(value)), If(t.Size <= 2, CObj(Convert.ToInt16(value)), CObj(Convert.ToInt32(value))))
            Case "bit" : p.NpgsqlDbType = NpgsqlDbType.Boolean
            Case "decimal" : p.NpgsqlDbType = NpgsqlDbType.Numeric
            Case "float" : p.NpgsqlDbType = If(t.Size = 4, NpgsqlDbType.Real, NpgsqlDbType.Double)
                If Not isNull Then p.Value = If(t.Size = 4, CObj(Convert.ToSingle(value)), CObj(Convert.ToDouble(value)))
            Case "datetime" : p.NpgsqlDbType = NpgsqlDbType.Timestamp
            Case "date" : p.NpgsqlDbType = NpgsqlDbType.Date
            Case "guid" : p.NpgsqlDbType = NpgsqlDbType.Uuid
            Case "varbinary" : p.NpgsqlDbType = NpgsqlDbType.Bytea
            Case Else : p.NpgsqlDbType = NpgsqlDbType.Varchar
        End Select
        result.Params.Add(p)
        Return "$" & result.Params.Count
    End Function

    Public Shared Function Unbracket(ByVal s As String) As String
        If s.Length >= 2 AndAlso ((s(0) = "["c AndAlso s(s.Length - 1) = "]"c) OrElse (s(0) = """"c AndAlso s(s.Length - 1) = """"c)) Then
            Return s.Substring(1, s.Length - 2).Replace("]]", "]")
        End If
        Return s
    End Function

    Public Shared Function Quote(ByVal name As String) As String
        Return """" & name.ToLowerInvariant().Replace("""", """""") & """"
    End Function

    Private Function Ident(ByVal n As String) As String
        If Not result.Names.ContainsKey(n) Then result.Names(n) = n
        Return Quote(n)
    End Function

    Private Shared Function FunctionName(ByVal n As String) As String
        Select Case n.ToLowerInvariant()
            Case "isnull" : Return "coalesce"
            Case "replace" : Return "tsql_replace"
            Case "scope_identity", "ident_current" : Return "lastval"
            Case Else : Return n.ToLowerInvariant()
        End Select
    End Function

    ' ---------- replacements of whole nodes ----------

    Private Function Replace(ByVal f As TSqlFragment) As String
        If TypeOf f Is CastCall Then
            Dim c = CType(f, CastCall)
            Return CastTo(Emit(c.Parameter), c.DataType)
        ElseIf TypeOf f Is ConvertCall Then
            Dim c = CType(f, ConvertCall)
            If c.Style IsNot Nothing Then
                Dim kind = PgType(c.DataType)
                If kind = "timestamp" OrElse kind = "date" Then Return "tsql_todate(CAST(" & Emit(c.Parameter) & " AS text), " & Emit(c.Style) & ")"
                If kind.StartsWith("varchar") OrElse kind.StartsWith("char") OrElse kind = "text" Then
                    Return "CAST(tsql_style(" & Emit(c.Parameter) & ", " & Emit(c.Style) & ") AS " & If(kind.StartsWith("char"), "varchar" & kind.Substring(4), kind) & ")"
                End If
            End If
            Return CastTo(Emit(c.Parameter), c.DataType)
        ElseIf TypeOf f Is FunctionCall Then
            Dim c = CType(f, FunctionCall)
            Dim args = c.Parameters.Select(Function(p) Emit(p)).ToList()
            Select Case c.FunctionName.Value.ToLowerInvariant()
                Case "scope_identity", "error_message", "error_number", "error_severity", "error_state", "error_line", "error_procedure"
                    Return AddParam(scope.GlobalValue(c.FunctionName.Value.ToUpperInvariant()), Nothing, True)
                Case "isnull"
                    ' ISNULL takes the type of its first argument: a bit's replacement (0/1) becomes boolean
                    If IsBit(c.Parameters(0)) Then args(1) = "CAST(" & args(1) & " AS boolean)"
                    ' Apart from the bit case, the result follows PostgreSQL's common-type rule
                    ' for coalesce. A replacement longer than the first argument's declared length
                    ' therefore comes back whole, where SQL Server's ISNULL would cut it to the
                    ' first argument's type.
                    Return "coalesce(" & String.Join(", ", args) & ")"
                Case "len" : Return "len(CAST(" & args(0) & " AS text))"
                Case "count"
                    Return "CAST(count(" & If(c.UniqueRowFilter = UniqueRowFilter.Distinct, "DISTINCT ", "") & If(args.Count = 0, "*", String.Join(", ", args)) & ") AS integer)"
                Case "char" : Return "chr(" & args(0) & ")"
                Case "object_id" : Return "(SELECT object_id(" & String.Join(", ", args) & "))"
                Case "iif" : Return "(CASE WHEN " & args(0) & " THEN " & args(1) & " ELSE " & args(2) & " END)"
                Case "dateadd", "datediff", "datepart", "datename"
                    Dim part = Engine.SourceText(c.Parameters(0)).Trim()
                    Dim rest = args.Skip(1).Select(Function(a) "CAST(" & a & " AS timestamp)").ToList()
                    If c.FunctionName.Value.ToLowerInvariant() = "dateadd" Then rest(0) = args(1)
                    Return c.FunctionName.Value.ToLowerInvariant() & "('" & part & "', " & String.Join(", ", rest) & ")"
            End Select
        ElseIf TypeOf f Is IIfCall Then
            Dim c = CType(f, IIfCall)
            Return "(CASE WHEN " & Emit(c.Predicate) & " THEN " & Emit(c.ThenExpression) & " ELSE " & Emit(c.ElseExpression) & " END)"
        ElseIf TypeOf f Is LikePredicate Then
            Dim l = CType(f, LikePredicate)
            ' ILIKE makes every match case-insensitive, whatever collation the column has, where
            ' SQL Server's LIKE follows the collation. PostgreSQL patterns also give no special
            ' meaning to square brackets, so a SQL Server pattern such as '[a-c]%' or '[^0-9]%'
            ' here matches the brackets literally instead of a character range or set.
            Dim s = "CAST(" & Emit(l.FirstExpression) & " AS text) COLLATE ""C"" " & If(l.NotDefined, "NOT ", "") & "ILIKE CAST(" & Emit(l.SecondExpression) & " AS text)"
            If l.EscapeExpression IsNot Nothing Then s &= " ESCAPE " & Emit(l.EscapeExpression)
            Return s
        ElseIf TypeOf f Is SchemaObjectName Then
            Dim s = CType(f, SchemaObjectName)
            Return ObjectName(s, s Is intoTarget)
        ElseIf TypeOf f Is ColumnReferenceExpression Then
            Dim c = CType(f, ColumnReferenceExpression)
            Dim ids = c.MultiPartIdentifier.Identifiers
            If unionOrder.Contains(c) Then Return Ident(ids(ids.Count - 1).Value)
            Return Ident(ids(ids.Count - 2).Value) & "." & Ident(ids(ids.Count - 1).Value)
        ElseIf TypeOf f Is QuerySpecification Then
            Dim q = CType(f, QuerySpecification)
            Dim top = q.TopRowFilter
            Dim before = EmitRange(q.FirstTokenIndex, top.FirstTokenIndex - 1)
            Dim after = EmitRange(top.LastTokenIndex + 1, q.LastTokenIndex)
            Dim sql = before & " " & after & " LIMIT " & Emit(top.Expression)
            ' a part of UNION/EXCEPT/INTERSECT keeps its LIMIT in parentheses
            Dim nx = Significant(q.LastTokenIndex, 1), pv = Significant(q.FirstTokenIndex, -1)
            For Each tk In {nx, pv}
                If tk IsNot Nothing AndAlso (tk.TokenType = TSqlTokenType.Union OrElse tk.TokenType = TSqlTokenType.Except OrElse tk.TokenType = TSqlTokenType.Intersect) Then Return "(" & sql & ")"
            Next
            Return sql
        ElseIf TypeOf f Is SelectScalarExpression Then
            Dim s = CType(f, SelectScalarExpression)
            Dim aliasExpr = s.ColumnName.ValueExpression
            Dim aliasText = If(TypeOf aliasExpr Is StringLiteral, CType(aliasExpr, StringLiteral).Value, Engine.SourceText(aliasExpr))
            If Not result.Names.ContainsKey(aliasText) Then result.Names(aliasText) = aliasText
            Return Emit(s.Expression) & " AS " & Quote(aliasText)
        End If
        Return EmitRange(f.FirstTokenIndex, f.LastTokenIndex)
    End Function

    Private Function IsBit(ByVal e As ScalarExpression) As Boolean
        If TypeOf e Is VariableReference Then
            Dim v = scope.GetVariable(CType(e, VariableReference).Name)
            Return v IsNot Nothing AndAlso v.Type.Kind = "bit"
        End If
        If TypeOf e Is ColumnReferenceExpression AndAlso CType(e, ColumnReferenceExpression).MultiPartIdentifier IsNot Nothing Then
            Return scope.IsBitColumn(CType(e, ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Last().Value)
        End If
        Return False
    End Function

    Public Function ObjectName(ByVal s As SchemaObjectName, Optional ByVal intoTemp As Boolean = False) As String
        Dim baseName = s.BaseIdentifier.Value
        Dim schema = If(s.SchemaIdentifier Is Nothing, "", s.SchemaIdentifier.Value.ToLowerInvariant())
        If baseName.StartsWith("@") Then
            Dim tv = scope.TableVariable(baseName)
            If tv IsNot Nothing Then Return tv
        End If
        If schema = "sys" Then Return "sys." & Ident(baseName)
        If schema = "information_schema" Then Return "tsql_information_schema." & Ident(baseName)
        ' Both #name and ##name become a session-local TEMP table here, while in SQL Server a
        ' ##name table is global and visible to other sessions until its creator disconnects.
        If baseName.StartsWith("#") Then Return If(intoTemp, "TEMP ", "") & Quote(baseName)
        Return Ident(baseName)
    End Function

    Public Function CastTo(ByVal expr As String, ByVal dt As DataTypeReference) As String
        Dim pg = PgType(dt)
        Select Case pg
            Case "integer", "bigint", "smallint"
                Return "CAST(tsql_int(" & expr & ") AS " & pg & ")"
        End Select
        If pg.StartsWith("char(") Then pg = "varchar" & pg.Substring(4)
        If pg.StartsWith("varchar") OrElse pg = "text" Then Return "CAST(CAST(" & expr & " AS text) AS " & pg & ")"
        Return "CAST(" & expr & " AS " & pg & ")"
    End Function

    ''' <summary>PostgreSQL type for a T-SQL type reference (alias types are domains of the same name).</summary>
    Public Shared Function PgType(ByVal dt As DataTypeReference) As String
        Dim name = dt.Name.BaseIdentifier.Value.ToLowerInvariant()
        Dim prms As New List(Of String)
        If TypeOf dt Is ParameterizedDataTypeReference Then
            For Each p In CType(dt, ParameterizedDataTypeReference).Parameters
                prms.Add(If(TypeOf p Is MaxLiteral, "max", p.Value))
            Next
        End If
        Return PgTypeOf(name, prms)
    End Function

    Public Shared Function PgTypeOf(ByVal name As String, ByVal prms As List(Of String)) As String
        Select Case name
            Case "int", "integer" : Return "integer"
            Case "bigint" : Return "bigint"
            ' tinyint maps to smallint, so values below 0 or above 255 are accepted here, while
            ' SQL Server rejects them with an arithmetic overflow error.
            Case "smallint", "tinyint" : Return "smallint"
            Case "bit" : Return "boolean"
            Case "decimal", "numeric"
                If prms.Count = 0 Then Return "numeric(18,0)"
                Return "numeric(" & prms(0) & "," & If(prms.Count > 1, prms(1), "0") & ")"
            Case "money" : Return "numeric(19,4)"
            Case "smallmoney" : Return "numeric(10,4)"
            Case "float" : Return If(prms.Count > 0 AndAlso Val(prms(0)) <= 24, "real", "double precision")
            Case "real" : Return "real"
            Case "varchar", "nvarchar", "sysname"
                ' A varchar or nvarchar without a length always gives varchar(30) in this stub.
                ' SQL Server uses 30 only inside CAST and CONVERT, and gives length 1 to a
                ' DECLARE, a parameter or a column declared without a length.
                If prms.Count = 0 Then Return If(name = "sysname", "varchar(128)", "varchar(30)")
                If prms(0) = "max" Then Return "text"
                Return "varchar(" & prms(0) & ")"
            Case "char", "nchar"
                Return "char(" & If(prms.Count = 0, "1", prms(0)) & ")"
            Case "text", "ntext", "xml" : Return "text"
            ' All four types become timestamp(3), which keeps milliseconds and no time zone
            ' offset. SQL Server's datetime2 and datetimeoffset default to 100-nanosecond
            ' precision, and datetimeoffset also stores the offset.
            Case "datetime", "smalldatetime", "datetime2", "datetimeoffset" : Return "timestamp(3)"
            Case "date" : Return "date"
            Case "time" : Return "time"
            Case "uniqueidentifier" : Return "uuid"
            Case "varbinary", "binary", "image", "timestamp", "rowversion" : Return "bytea"
            Case Else : Return Quote(name)
        End Select
    End Function
End Class

Public Class TsqlException
    Inherits Exception
    Public Number As Integer
    Public Severity As Integer
    Public State As Integer = 1
    Public Sub New(ByVal number As Integer, ByVal severity As Integer, ByVal message As String)
        MyBase.New(message)
        Me.Number = number
        Me.Severity = severity
    End Sub
End Class
