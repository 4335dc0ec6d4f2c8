' Stand-in for Microsoft SQL Server: translates parsed T-SQL into SQLite SQL. It resolves every name
' against the catalog (and the system views), works out the SQL Server type of each expression and
' result column, and rewrites what SQLite spells differently ('+' on strings, ISNULL, GETDATE, TOP,
' CONVERT/CAST, dbo. prefixes, table hints, @@IDENTITY...).
Imports System.Globalization
Imports System.Text

''' <summary>
''' Name lookup walks a chain of Scope objects. Each scope holds the SourceInfo entries that FROM
''' added, with their BoundColumn lists, and falls back to its parent for correlated subqueries.
''' Every expression is emitted as a Typed pair of SQLite text and inferred SQL Server type, which
''' query, set-operation and DML translation combine into result columns. Variables, most @@ values
''' and session facts go into the Parameters dictionary under generated names rather than into the
''' SQL text, so the caller must bind that dictionary when it runs the returned SQL.
''' </summary>
Public Class BoundColumn
    Public Name As String
    Public Type As TsqlType
    Public Nullable As Boolean = True
    Public IsIdentity As Boolean
    Public BaseTable As String
End Class

Public Class SourceInfo
    ''' <summary>The name the query uses for it (alias, or table name).</summary>
    Public Name As String
    Public TableName As String
    Public Columns As New List(Of BoundColumn)

    Public Function FindColumn(name As String) As BoundColumn
        For Each c In Columns
            If String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) Then Return c
        Next
        Return Nothing
    End Function
End Class

Public Class Scope
    Public Sources As New List(Of SourceInfo)
    Public Parent As Scope
    ''' <summary>Select-list aliases visible to ORDER BY.</summary>
    Public Aliases As Dictionary(Of String, BoundColumn)
    Public Sub New(parent As Scope)
        Me.Parent = parent
    End Sub
End Class

Public Class Typed
    Public Sql As String
    Public Type As TsqlType
    Public Name As String = ""
    Public Nullable As Boolean = True
    Public IsIdentity As Boolean
    Public BaseTable As String
    Public Sub New(sql As String, type As TsqlType)
        Me.Sql = sql
        Me.Type = type
    End Sub
End Class

''' <summary>A system view (sys.*, INFORMATION_SCHEMA.*, sysdatabases) computed from the catalog.</summary>
Public Class VirtualTable
    Public Name As String
    Public Columns As New List(Of BoundColumn)
    Public Rows As New List(Of Object())

    Public Sub AddColumn(name As String, type As TsqlType, Optional nullable As Boolean = False)
        Columns.Add(New BoundColumn With {.Name = name, .Type = type, .Nullable = nullable})
    End Sub

    Public Function ToSql() As String
        Dim sb As New StringBuilder("SELECT ")
        For i = 0 To Columns.Count - 1
            If i > 0 Then sb.Append(", ")
            Dim expr = If(Rows.Count = 0, "NULL", "column" & (i + 1))
            sb.Append(expr)
            If Columns(i).Type IsNot Nothing AndAlso Columns(i).Type.IsString Then sb.Append(" COLLATE TSQL")
            sb.Append(" AS ").Append(Catalog.Q(Columns(i).Name))
        Next
        If Rows.Count = 0 Then
            sb.Append(" WHERE 0")
        Else
            sb.Append(" FROM (VALUES ")
            For r = 0 To Rows.Count - 1
                If r > 0 Then sb.Append(", ")
                sb.Append("(")
                For i = 0 To Columns.Count - 1
                    If i > 0 Then sb.Append(", ")
                    sb.Append(Translator.SqlLiteral(Columns(i).Type.ToStorage(Rows(r)(i))))
                Next
                sb.Append(")")
            Next
            sb.Append(")")
        End If
        Return sb.ToString()
    End Function
End Class

Public Class Translator
    Private ReadOnly _s As Session
    ''' <summary>Parameters the SQL refers to: SQLite name → value already in storage form.</summary>
    Public ReadOnly Parameters As New Dictionary(Of String, Object)
    Private _extra As Integer

    Public Sub New(session As Session)
        _s = session
    End Sub

    Public Shared Function Q(name As String) As String
        Return Catalog.Q(name)
    End Function

    Public Shared Function SqlLiteral(v As Object) As String
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return "NULL"
        If TypeOf v Is String Then Return "'" & CStr(v).Replace("'", "''") & "'"
        If TypeOf v Is Double Then Return CDbl(v).ToString("R", CultureInfo.InvariantCulture)
        If TypeOf v Is Byte() Then Return "X'" & Convert.ToHexString(CType(v, Byte())) & "'"
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    Private Function AddValue(v As Object) As String
        _extra += 1
        Dim name = "@__v" & _extra
        Parameters(name) = v
        Return name
    End Function

    ' ================= queries =================
    Public Function TranslateQuery(q As QueryExpr, parent As Scope, cols As List(Of BoundColumn)) As String
        Dim sb As New StringBuilder()
        Dim singleCore = q.Cores.Count = 1
        Dim coreScope As Scope = Nothing
        For i = 0 To q.Cores.Count - 1
            Dim coreCols As New List(Of BoundColumn)
            Dim core = q.Cores(i)
            Dim sc As Scope = Nothing
            Dim coreSql = TranslateCore(core, parent, coreCols, sc)
            If i = 0 Then coreScope = sc
            If core.Top IsNot Nothing AndAlso Not singleCore Then
                coreSql = "SELECT * FROM (" & coreSql & " LIMIT " & TopSql(core) & ")"
            End If
            If i > 0 Then
                sb.Append(" ").Append(q.SetOps(i - 1)).Append(" ")
                If coreCols.Count <> cols.Count Then Throw New TsqlException(205, "All queries combined using a UNION, INTERSECT or EXCEPT operator must have an equal number of expressions in their target lists.")
                For c = 0 To cols.Count - 1
                    cols(c).Type = Higher(cols(c).Type, coreCols(c).Type)
                    cols(c).Nullable = cols(c).Nullable OrElse coreCols(c).Nullable
                Next
            Else
                cols.AddRange(coreCols)
            End If
            sb.Append(coreSql)
        Next
        If q.OrderBy.Count > 0 Then
            sb.Append(" ORDER BY ")
            Dim orderScope As Scope
            If singleCore Then
                orderScope = coreScope
            Else
                orderScope = New Scope(parent)
                Dim si As New SourceInfo With {.Name = ""}
                si.Columns.AddRange(cols)
                orderScope.Sources.Add(si)
            End If
            orderScope.Aliases = New Dictionary(Of String, BoundColumn)(StringComparer.OrdinalIgnoreCase)
            For Each c In cols
                If Not String.IsNullOrEmpty(c.Name) AndAlso Not orderScope.Aliases.ContainsKey(c.Name) Then orderScope.Aliases(c.Name) = c
            Next
            For i = 0 To q.OrderBy.Count - 1
                If i > 0 Then sb.Append(", ")
                Dim oi = q.OrderBy(i)
                Dim lit = TryCast(oi.Value, LiteralExpr)
                If lit IsNot Nothing AndAlso lit.Kind = LiteralKind.Number Then
                    sb.Append(lit.Text)
                Else
                    sb.Append(Emit(oi.Value, orderScope).Sql)
                End If
                If oi.Desc Then sb.Append(" DESC")
            Next
            orderScope.Aliases = Nothing
        End If
        If singleCore AndAlso q.Cores(0).Top IsNot Nothing Then sb.Append(" LIMIT ").Append(TopSql(q.Cores(0)))
        Return sb.ToString()
    End Function

    Private Function TopSql(core As SelectCore) As String
        ' TOP ... PERCENT always raises error 40000 here, whereas SQL Server accepts it and
        ' returns that percentage of the rows.
        If core.TopPercent Then Throw New TsqlException(40000, "TOP ... PERCENT is not supported by this server.")
        Return Emit(core.Top, New Scope(Nothing)).Sql
    End Function

    Private Function TranslateCore(core As SelectCore, parent As Scope, cols As List(Of BoundColumn), ByRef scope As Scope) As String
        ' SELECT ... INTO always raises error 40000 here, whereas SQL Server creates the target
        ' table and fills it from the query.
        If core.IntoTable IsNot Nothing Then Throw New TsqlException(40000, "SELECT ... INTO is not supported by this server.")
        scope = New Scope(parent)
        Dim fromSql As New List(Of String)
        For Each src In core.From
            fromSql.Add(TranslateSource(src, scope, True))
        Next
        Dim sb As New StringBuilder("SELECT ")
        If core.Distinct Then sb.Append("DISTINCT ")
        Dim items As New List(Of String)
        For Each it In core.Items
            Dim star = TryCast(it.Value, StarExpr)
            If star IsNot Nothing Then
                Dim found = False
                For Each src In scope.Sources
                    If star.Qualifier IsNot Nothing AndAlso Not String.Equals(src.Name, star.Qualifier.Last(), StringComparison.OrdinalIgnoreCase) Then Continue For
                    found = True
                    For Each c In src.Columns
                        items.Add(Q(src.Name) & "." & Q(c.Name) & " AS " & Q(c.Name))
                        cols.Add(New BoundColumn With {.Name = c.Name, .Type = c.Type, .Nullable = c.Nullable, .IsIdentity = c.IsIdentity, .BaseTable = c.BaseTable})
                    Next
                Next
                If Not found Then
                    If star.Qualifier Is Nothing Then Throw New TsqlException(263, "Must specify table to select from.", 16)
                    Throw New TsqlException(4104, "The multi-part identifier """ & String.Join(".", star.Qualifier) & """ could not be bound.")
                End If
                Continue For
            End If
            Dim t = Emit(it.Value, scope)
            Dim name = If(it.Alias, t.Name)
            If it.AssignVar IsNot Nothing Then name = it.AssignVar
            items.Add(t.Sql & If(String.IsNullOrEmpty(name), "", " AS " & Q(name)))
            cols.Add(New BoundColumn With {.Name = If(name, ""), .Type = t.Type, .Nullable = t.Nullable, .IsIdentity = t.IsIdentity AndAlso it.Alias Is Nothing, .BaseTable = t.BaseTable})
        Next
        sb.Append(String.Join(", ", items))
        If fromSql.Count > 0 Then sb.Append(" FROM ").Append(String.Join(", ", fromSql))
        If core.Where IsNot Nothing Then sb.Append(" WHERE ").Append(Emit(core.Where, scope).Sql)
        If core.GroupBy.Count > 0 Then
            Dim sc = scope
            sb.Append(" GROUP BY ").Append(String.Join(", ", core.GroupBy.Select(Function(g) Emit(g, sc).Sql)))
        End If
        If core.Having IsNot Nothing Then sb.Append(" HAVING ").Append(Emit(core.Having, scope).Sql)
        Return sb.ToString()
    End Function

    Private Function TranslateSource(src As TableSource, scope As Scope, leftmost As Boolean) As String
        If TypeOf src Is NamedTable Then
            Dim nt = CType(src, NamedTable)
            Dim si As SourceInfo = Nothing
            Dim sql = NamedTableSql(nt.Parts, nt.Alias, si)
            scope.Sources.Add(si)
            Return sql
        End If
        If TypeOf src Is DerivedTable Then
            Dim dt = CType(src, DerivedTable)
            Dim cols As New List(Of BoundColumn)
            Dim sql = TranslateQuery(dt.Query, scope.Parent, cols)
            Dim si As New SourceInfo With {.Name = dt.Alias}
            For Each c In cols
                If String.IsNullOrEmpty(c.Name) Then Throw New TsqlException(8155, "No column name was specified for column " & (cols.IndexOf(c) + 1) & " of '" & dt.Alias & "'.")
                si.Columns.Add(c)
            Next
            scope.Sources.Add(si)
            Return "(" & sql & ") AS " & Q(dt.Alias)
        End If
        If TypeOf src Is JoinSource Then
            Dim j = CType(src, JoinSource)
            Dim l = TranslateSource(j.Left, scope, leftmost)
            Dim before = scope.Sources.Count
            Dim r = TranslateSource(j.Right, scope, False)
            If j.JoinType = "LEFT" OrElse j.JoinType = "FULL" Then
                For k = before To scope.Sources.Count - 1
                    For Each c In scope.Sources(k).Columns
                        c.Nullable = True
                    Next
                Next
            End If
            If j.JoinType = "CROSS" Then Return l & " CROSS JOIN " & r
            Return l & " " & j.JoinType & " JOIN " & r & " ON " & Emit(j.OnExpr, scope).Sql
        End If
        If TypeOf src Is ParenSource Then
            Dim inner = TranslateSource(CType(src, ParenSource).Inner, scope, leftmost)
            ' a parenthesised join on the left of the chain means the same without parentheses
            Return If(leftmost, inner, "(" & inner & ")")
        End If
        Throw New TsqlException(40000, "Unsupported table source.")
    End Function

    ''' <summary>SQL for a table name in FROM: a catalog table/view, or a system view inlined.</summary>
    Private Function NamedTableSql(parts As List(Of String), [alias] As String, ByRef si As SourceInfo) As String
        Dim name = parts.Last()
        Dim vt = _s.GetVirtualTable(parts)
        si = New SourceInfo With {.Name = If([alias], name), .TableName = name}
        If vt IsNot Nothing Then
            For Each c In vt.Columns
                si.Columns.Add(New BoundColumn With {.Name = c.Name, .Type = c.Type, .Nullable = c.Nullable})
            Next
            Return "(" & vt.ToSql() & ") AS " & Q(si.Name)
        End If
        Dim td = ResolveTable(parts)
        si.TableName = td.Name
        If [alias] Is Nothing Then si.Name = td.Name
        For Each c In td.Columns
            si.Columns.Add(New BoundColumn With {.Name = c.Name, .Type = c.GetSqlType(), .Nullable = c.Nullable, .IsIdentity = c.Identity, .BaseTable = td.Name})
        Next
        Return Q(td.Name) & If([alias] Is Nothing, "", " AS " & Q([alias]))
    End Function

    Public Function ResolveTable(parts As List(Of String)) As TableDef
        ' A three-part name whose database part differs from the session's database is rejected
        ' here, whereas SQL Server resolves it in the other database on the same server.
        If parts.Count >= 3 AndAlso parts(parts.Count - 3) <> "" AndAlso Not String.Equals(parts(parts.Count - 3), _s.Database, StringComparison.OrdinalIgnoreCase) Then
            Throw New TsqlException(40000, "Cross-database references are not supported by this server (" & String.Join(".", parts) & ").")
        End If
        Dim td = _s.Cat.Find(parts.Last())
        If td Is Nothing Then Throw New TsqlException(208, "Invalid object name '" & String.Join(".", parts) & "'.")
        Return td
    End Function

    ' ================= expressions =================
    Public Function Emit(e As Expr, scope As Scope) As Typed
        If TypeOf e Is LiteralExpr Then Return EmitLiteral(CType(e, LiteralExpr))
        If TypeOf e Is ColumnExpr Then Return EmitColumn(CType(e, ColumnExpr), scope)
        If TypeOf e Is VarExpr Then
            Dim name = CType(e, VarExpr).Name
            Dim v = _s.GetVariable(name)
            If v Is Nothing Then Throw New TsqlException(137, "Must declare the scalar variable """ & name & """.", 15)
            Dim pname = "@" & SafeParamName(name)
            Parameters(pname) = v.Value
            Return New Typed(pname, v.Type)
        End If
        If TypeOf e Is GlobalExpr Then Return EmitGlobal(CType(e, GlobalExpr).Name)
        If TypeOf e Is ParenExpr Then
            Dim t = Emit(CType(e, ParenExpr).Inner, scope)
            Return New Typed("(" & t.Sql & ")", t.Type) With {.Name = t.Name, .Nullable = t.Nullable}
        End If
        If TypeOf e Is UnaryExpr Then
            Dim u = CType(e, UnaryExpr)
            Dim t = Emit(u.Operand, scope)
            If u.Op = "NOT" Then Return New Typed("NOT " & t.Sql, Nothing)
            Return New Typed("(" & u.Op & t.Sql & ")", t.Type)
        End If
        If TypeOf e Is BinaryExpr Then Return EmitBinary(CType(e, BinaryExpr), scope)
        If TypeOf e Is LikeExpr Then
            Dim le = CType(e, LikeExpr)
            Dim sql = Emit(le.Value, scope).Sql & If(le.Negated, " NOT LIKE ", " LIKE ") & Emit(le.Pattern, scope).Sql
            If le.Escape IsNot Nothing Then sql &= " ESCAPE " & Emit(le.Escape, scope).Sql
            Return New Typed("(" & sql & ")", Nothing)
        End If
        If TypeOf e Is InExpr Then
            Dim ie = CType(e, InExpr)
            Dim v = Emit(ie.Value, scope)
            Dim inner As String
            If ie.Query IsNot Nothing Then
                inner = TranslateQuery(ie.Query, scope, New List(Of BoundColumn))
            Else
                inner = String.Join(", ", ie.List.Select(Function(x) Coerce(Emit(x, scope), v.Type)))
            End If
            Return New Typed("(" & v.Sql & If(ie.Negated, " NOT IN (", " IN (") & inner & "))", Nothing)
        End If
        If TypeOf e Is BetweenExpr Then
            Dim be = CType(e, BetweenExpr)
            Dim v = Emit(be.Value, scope)
            Dim lo = Coerce(Emit(be.Low, scope), v.Type)
            Dim hi = Coerce(Emit(be.High, scope), v.Type)
            Return New Typed("(" & v.Sql & If(be.Negated, " NOT BETWEEN ", " BETWEEN ") & lo & " AND " & hi & ")", Nothing)
        End If
        If TypeOf e Is IsNullExpr Then
            Dim isn = CType(e, IsNullExpr)
            Return New Typed("(" & Emit(isn.Value, scope).Sql & If(isn.Negated, " IS NOT NULL)", " IS NULL)"), Nothing)
        End If
        If TypeOf e Is ExistsExpr Then
            Return New Typed("EXISTS (" & TranslateQuery(CType(e, ExistsExpr).Query, scope, New List(Of BoundColumn)) & ")", Nothing)
        End If
        If TypeOf e Is SubqueryExpr Then
            Dim cols As New List(Of BoundColumn)
            Dim sql = TranslateQuery(CType(e, SubqueryExpr).Query, scope, cols)
            Return New Typed("(" & sql & ")", If(cols.Count > 0, cols(0).Type, Nothing))
        End If
        If TypeOf e Is CaseExpr Then Return EmitCase(CType(e, CaseExpr), scope)
        If TypeOf e Is CastExpr Then Return EmitCast(CType(e, CastExpr), scope)
        If TypeOf e Is FuncExpr Then Return EmitFunction(CType(e, FuncExpr), scope)
        If TypeOf e Is StarExpr Then Throw TsqlException.Syntax("*")
        Throw New TsqlException(40000, "Unsupported expression.")
    End Function

    Public Shared Function SafeParamName(name As String) As String
        Dim sb As New StringBuilder()
        For Each ch In name.TrimStart("@"c).ToLowerInvariant()
            sb.Append(If(Char.IsLetterOrDigit(ch) OrElse ch = "_"c, ch, "_"c))
        Next
        Return "p_" & sb.ToString()
    End Function

    Private Function EmitLiteral(l As LiteralExpr) As Typed
        Select Case l.Kind
            Case LiteralKind.Null
                Return New Typed("NULL", Nothing)
            Case LiteralKind.Str
                Return New Typed(SqlLiteral(l.Text), TsqlType.VarChar(Math.Max(1, l.Text.Length))) With {.Nullable = False}
            Case LiteralKind.NStr
                Return New Typed(SqlLiteral(l.Text), TsqlType.NVarChar(Math.Max(1, l.Text.Length))) With {.Nullable = False}
            Case LiteralKind.Binary
                Dim hex = l.Text
                If hex.Length Mod 2 = 1 Then hex = "0" & hex
                Return New Typed("X'" & hex & "'", New TsqlType("varbinary", Math.Max(1, hex.Length \ 2))) With {.Nullable = False}
            Case Else
                Dim txt = l.Text
                If txt.Contains("e"c) OrElse txt.Contains("E"c) Then Return New Typed(txt, TsqlType.Float) With {.Nullable = False}
                If txt.Contains("."c) Then
                    Dim digits = txt.TrimStart("-"c).Replace(".", "").TrimStart("0"c).Length
                    Dim sc = txt.Length - txt.IndexOf("."c) - 1
                    If txt.StartsWith(".") OrElse txt.StartsWith("-.") Then txt = txt.Replace(".", "0.")
                    If txt.EndsWith(".") Then txt &= "0"
                    Return New Typed(txt, TsqlType.Numeric(Math.Max(Math.Max(digits, sc), 1), sc)) With {.Nullable = False}
                End If
                Dim lv As Long
                If Long.TryParse(txt, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, lv) Then
                    If lv >= Integer.MinValue AndAlso lv <= Integer.MaxValue Then Return New Typed(txt, TsqlType.Int) With {.Nullable = False}
                    Return New Typed(txt, TsqlType.Numeric(Math.Min(38, txt.TrimStart("-"c).Length), 0)) With {.Nullable = False}
                End If
                Return New Typed(txt, TsqlType.Numeric(38, 0)) With {.Nullable = False}
        End Select
    End Function

    Private Function EmitColumn(c As ColumnExpr, scope As Scope) As Typed
        Dim col = c.Column
        Dim qual = c.Qualifier
        If qual Is Nothing OrElse qual = "" Then
            Dim sc = scope
            ' in ORDER BY a select-list alias comes before a column of the same name
            If sc.Aliases IsNot Nothing AndAlso sc.Aliases.ContainsKey(col) Then
                Dim a = sc.Aliases(col)
                Return New Typed(Q(a.Name), a.Type) With {.Name = col, .Nullable = a.Nullable}
            End If
            While sc IsNot Nothing
                Dim hits As New List(Of Tuple(Of SourceInfo, BoundColumn))
                For Each src In sc.Sources
                    Dim bc = src.FindColumn(col)
                    If bc IsNot Nothing Then hits.Add(Tuple.Create(src, bc))
                Next
                If hits.Count > 1 Then Throw New TsqlException(209, "Ambiguous column name '" & col & "'.")
                If hits.Count = 1 Then
                    Dim bc = hits(0).Item2
                    Dim srcName = hits(0).Item1.Name
                    Dim sql = If(String.IsNullOrEmpty(srcName), Q(bc.Name), Q(srcName) & "." & Q(bc.Name))
                    Return New Typed(sql, bc.Type) With {.Name = col, .Nullable = bc.Nullable, .IsIdentity = bc.IsIdentity, .BaseTable = bc.BaseTable}
                End If
                If sc.Aliases IsNot Nothing AndAlso sc.Aliases.ContainsKey(col) Then
                    Dim a = sc.Aliases(col)
                    Return New Typed(Q(a.Name), a.Type) With {.Name = col, .Nullable = a.Nullable}
                End If
                sc = sc.Parent
            End While
            Throw New TsqlException(207, "Invalid column name '" & col & "'.")
        End If
        ' qualified: match the qualifier against the visible names (alias or table name)
        Dim s2 = scope
        While s2 IsNot Nothing
            For Each src In s2.Sources
                If String.Equals(src.Name, qual, StringComparison.OrdinalIgnoreCase) Then
                    Dim bc = src.FindColumn(col)
                    If bc Is Nothing Then Throw New TsqlException(207, "Invalid column name '" & col & "'.")
                    Return New Typed(Q(src.Name) & "." & Q(bc.Name), bc.Type) With {.Name = col, .Nullable = bc.Nullable, .IsIdentity = bc.IsIdentity, .BaseTable = bc.BaseTable}
                End If
            Next
            s2 = s2.Parent
        End While
        Throw New TsqlException(4104, "The multi-part identifier """ & String.Join(".", c.Parts.Where(Function(p) p <> "")) & """ could not be bound.")
    End Function

    Private Function EmitGlobal(name As String) As Typed
        Select Case name
            Case "@@IDENTITY"
                Return New Typed(AddValue(_s.LastIdentity), TsqlType.Numeric(38, 0))
            Case "@@ROWCOUNT" : Return New Typed(AddValue(CLng(_s.LastRowCount)), TsqlType.Int)
            Case "@@TRANCOUNT" : Return New Typed(AddValue(CLng(_s.TranCount)), TsqlType.Int)
            Case "@@ERROR" : Return New Typed(AddValue(CLng(_s.LastError)), TsqlType.Int)
            Case "@@SPID" : Return New Typed(AddValue(CLng(_s.Spid)), New TsqlType("smallint"))
            Case "@@VERSION" : Return New Typed(AddValue(Session.VersionText), TsqlType.NVarChar(300))
            Case "@@SERVERNAME" : Return New Typed(AddValue(_s.ServerName), TsqlType.NVarChar(128))
            ' This always returns MSSQLSERVER, whereas SQL Server returns the instance name when
            ' it runs as a named instance.
            Case "@@SERVICENAME" : Return New Typed(AddValue("MSSQLSERVER"), TsqlType.NVarChar(128))
            ' This is always us_english here, whereas SQL Server reports the language set by SET
            ' LANGUAGE or the login's default.
            Case "@@LANGUAGE" : Return New Typed(AddValue("us_english"), TsqlType.NVarChar(128))
            ' This is fixed at 7 here and ignores SET DATEFIRST, which changes the value in SQL
            ' Server.
            Case "@@DATEFIRST" : Return New Typed("7", New TsqlType("tinyint"))
            Case "@@MAX_PRECISION" : Return New Typed("38", New TsqlType("tinyint"))
            ' This is a fixed value here and ignores SET TEXTSIZE, which changes the value in SQL
            ' Server.
            Case "@@TEXTSIZE" : Return New Typed("2147483647", TsqlType.Int)
            ' This is a fixed constant here and does not follow the session's SET options the way
            ' SQL Server's value does.
            Case "@@OPTIONS" : Return New Typed("5496", TsqlType.Int)
            Case "@@MICROSOFTVERSION" : Return New Typed("251658240", TsqlType.Int)
        End Select
        Throw New TsqlException(137, "Must declare the scalar variable """ & name & """.", 15)
    End Function

    ' ---------- types ----------
    Public Shared Function Higher(a As TsqlType, b As TsqlType) As TsqlType
        If a Is Nothing Then Return b
        If b Is Nothing Then Return a
        If a.Name = b.Name Then
            If a.IsString OrElse a.IsBinary Then
                If a.Length = -1 OrElse b.Length = -1 Then Return New TsqlType(a.Name, -1)
                Return New TsqlType(a.Name, Math.Max(a.Length, b.Length))
            End If
            If a.Name = "decimal" OrElse a.Name = "numeric" Then
                Dim sc = Math.Max(a.Scale, b.Scale)
                Dim ip = Math.Max(a.Precision - a.Scale, b.Precision - b.Scale)
                Return New TsqlType(a.Name, 0, Math.Min(38, ip + sc), sc)
            End If
            Return a
        End If
        If a.IsString AndAlso b.IsString Then
            Dim len = If(a.Length = -1 OrElse b.Length = -1, -1, Math.Max(a.Length, b.Length))
            Return New TsqlType(If(a.IsUnicode OrElse b.IsUnicode, "nvarchar", "varchar"), len)
        End If
        Return If(a.Precedence >= b.Precedence, a, b)
    End Function

    Private Shared Function IsStringish(t As Typed) As Boolean
        Return t.Type IsNot Nothing AndAlso t.Type.IsString
    End Function

    ''' <summary>Converts a string operand to a date when compared with a date-typed operand.</summary>
    Private Function Coerce(t As Typed, target As TsqlType) As String
        If target IsNot Nothing AndAlso target.IsDateTime AndAlso IsStringish(t) Then Return "tsql_dt(" & t.Sql & ")"
        Return t.Sql
    End Function

    Private Function EmitBinary(b As BinaryExpr, scope As Scope) As Typed
        Dim l = Emit(b.Left, scope)
        Dim r = Emit(b.Right, scope)
        Select Case b.Op
            Case "AND", "OR"
                Return New Typed("(" & l.Sql & " " & b.Op & " " & r.Sql & ")", Nothing)
            Case "=", "<>", "<", ">", "<=", ">="
                Dim ls = Coerce(l, r.Type)
                Dim rs = Coerce(r, l.Type)
                Return New Typed("(" & ls & " " & b.Op & " " & rs & ")", Nothing)
            Case "+"
                Dim lStr = IsStringish(l) OrElse (l.Type Is Nothing AndAlso IsStringish(r))
                Dim rStr = IsStringish(r) OrElse (r.Type Is Nothing AndAlso IsStringish(l))
                If lStr AndAlso rStr Then
                    Dim t As TsqlType
                    If l.Type Is Nothing Then
                        t = r.Type
                    ElseIf r.Type Is Nothing Then
                        t = l.Type
                    Else
                        Dim uni = l.Type.IsUnicode OrElse r.Type.IsUnicode
                        Dim len = If(l.Type.Length = -1 OrElse r.Type.Length = -1 OrElse l.Type.Name.EndsWith("text") OrElse r.Type.Name.EndsWith("text"), -1, l.Type.Length + r.Type.Length)
                        If len > If(uni, 4000, 8000) Then len = -1
                        t = New TsqlType(If(uni, "nvarchar", "varchar"), len)
                    End If
                    Return New Typed("(" & l.Sql & " || " & r.Sql & ")", t)
                End If
                If l.Type IsNot Nothing AndAlso l.Type.IsDateTime AndAlso r.Type IsNot Nothing AndAlso r.Type.IsNumeric Then
                    Return New Typed("tsql_dateadd('day', " & r.Sql & ", " & l.Sql & ")", l.Type)
                End If
                Return New Typed("(" & l.Sql & " + " & r.Sql & ")", ArithType(l.Type, r.Type, "+"))
            Case "-"
                If l.Type IsNot Nothing AndAlso l.Type.IsDateTime AndAlso r.Type IsNot Nothing AndAlso r.Type.IsNumeric Then
                    Return New Typed("tsql_dateadd('day', -(" & r.Sql & "), " & l.Sql & ")", l.Type)
                End If
                Return New Typed("(" & l.Sql & " - " & r.Sql & ")", ArithType(l.Type, r.Type, "-"))
            Case "*", "/", "%"
                Dim t = ArithType(l.Type, r.Type, b.Op)
                If b.Op = "/" AndAlso t IsNot Nothing AndAlso Not t.IsInteger Then
                    ' decimal/money division is not integer division even when both values are stored whole
                    Return New Typed("(CAST(" & l.Sql & " AS REAL) / " & r.Sql & ")", t)
                End If
                Return New Typed("(" & l.Sql & " " & b.Op & " " & r.Sql & ")", t)
            Case "&", "|"
                Return New Typed("(" & l.Sql & " " & b.Op & " " & r.Sql & ")", Higher(l.Type, r.Type))
            Case "^"
                Return New Typed("((" & l.Sql & " | " & r.Sql & ") - (" & l.Sql & " & " & r.Sql & "))", Higher(l.Type, r.Type))
        End Select
        Throw New TsqlException(40000, "Unsupported operator " & b.Op)
    End Function

    Private Shared Function ArithType(a As TsqlType, b As TsqlType, op As String) As TsqlType
        If a Is Nothing Then Return b
        If b Is Nothing Then Return a
        ' strings in arithmetic take the other side's type
        If a.IsString AndAlso Not b.IsString Then Return b
        If b.IsString AndAlso Not a.IsString Then Return a
        Dim h = Higher(a, b)
        If h.Name = "decimal" OrElse h.Name = "numeric" Then
            Dim p1 = If(a.IsExactDecimal, a.Precision, If(a.IsInteger, IntPrecision(a), 38))
            Dim s1 = If(a.IsExactDecimal, a.Scale, 0)
            Dim p2 = If(b.IsExactDecimal, b.Precision, If(b.IsInteger, IntPrecision(b), 38))
            Dim s2 = If(b.IsExactDecimal, b.Scale, 0)
            Dim p As Integer, s As Integer
            Select Case op
                Case "*" : p = p1 + p2 + 1 : s = s1 + s2
                Case "/" : s = Math.Max(6, s1 + p2 + 1) : p = p1 - s1 + s2 + s
                Case Else : s = Math.Max(s1, s2) : p = Math.Max(s1, s2) + Math.Max(p1 - s1, p2 - s2) + 1
            End Select
            If p > 38 Then
                s = Math.Max(Math.Min(s, 6), s - (p - 38))
                p = 38
            End If
            Return New TsqlType(h.Name, 0, p, Math.Max(0, s))
        End If
        If h.Name = "bit" Then Return TsqlType.Int
        Return h
    End Function

    Private Shared Function IntPrecision(t As TsqlType) As Integer
        Select Case t.Name
            Case "bigint" : Return 19
            Case "int" : Return 10
            Case "smallint" : Return 5
            Case Else : Return 3
        End Select
    End Function

    Private Function EmitCase(c As CaseExpr, scope As Scope) As Typed
        Dim sb As New StringBuilder("CASE")
        Dim op As Typed = Nothing
        If c.Operand IsNot Nothing Then
            op = Emit(c.Operand, scope)
            sb.Append(" ").Append(op.Sql)
        End If
        Dim t As TsqlType = Nothing
        For i = 0 To c.Whens.Count - 1
            Dim w = Emit(c.Whens(i), scope)
            sb.Append(" WHEN ").Append(If(op IsNot Nothing, Coerce(w, op.Type), w.Sql))
            Dim th = Emit(c.Thens(i), scope)
            sb.Append(" THEN ").Append(th.Sql)
            t = Higher(t, th.Type)
        Next
        If c.ElseExpr IsNot Nothing Then
            Dim el = Emit(c.ElseExpr, scope)
            sb.Append(" ELSE ").Append(el.Sql)
            t = Higher(t, el.Type)
        End If
        sb.Append(" END")
        Return New Typed(sb.ToString(), t)
    End Function

    Private Function EmitCast(c As CastExpr, scope As Scope) As Typed
        Dim v = Emit(c.Value, scope)
        Dim t = c.Target
        Dim style = If(c.Style Is Nothing, "NULL", Emit(c.Style, scope).Sql)
        Dim srcType = If(v.Type Is Nothing, "", v.Type.Name)
        Dim fn = If(c.IsTry, "tsql_trycast", "tsql_cast")
        Return New Typed(fn & "(" & v.Sql & ", '" & t.ToSql() & "', '" & srcType & "', " & style & ")", t)
    End Function

    Private Function Arg(f As FuncExpr, i As Integer, scope As Scope) As Typed
        If i >= f.Args.Count Then Throw New TsqlException(174, "The " & f.Name.ToLowerInvariant() & " function requires " & (i + 1) & " argument(s).")
        Return Emit(f.Args(i), scope)
    End Function

    Private Function ArgsSql(f As FuncExpr, scope As Scope) As String
        Return String.Join(", ", f.Args.Select(Function(a) Emit(a, scope).Sql))
    End Function

    Private Shared Function PartName(f As FuncExpr) As String
        Dim l = TryCast(f.Args(0), LiteralExpr)
        Return "'" & If(l Is Nothing, "day", l.Text.ToLowerInvariant()) & "'"
    End Function

    Private Const NowSql As String = "strftime('%Y-%m-%d %H:%M:%f0000','now','localtime')"

    Private Function EmitFunction(f As FuncExpr, scope As Scope) As Typed
        Select Case f.Name
            ' ---- aggregates ----
            Case "COUNT", "COUNT_BIG"
                Dim inner = If(f.Star, "*", If(f.Distinct, "DISTINCT ", "") & Arg(f, 0, scope).Sql)
                Return New Typed("count(" & inner & ")", If(f.Name = "COUNT", TsqlType.Int, TsqlType.BigInt)) With {.Nullable = False}
            Case "SUM", "AVG", "MIN", "MAX"
                Dim a = Arg(f, 0, scope)
                Dim t = a.Type
                Dim sql = f.Name.ToLowerInvariant() & "(" & If(f.Distinct, "DISTINCT ", "") & a.Sql & ")"
                If t IsNot Nothing AndAlso (f.Name = "SUM" OrElse f.Name = "AVG") Then
                    Select Case t.Name
                        Case "tinyint", "smallint", "bit", "int" : t = TsqlType.Int
                        Case "smallmoney" : t = New TsqlType("money", 0, 19, 4)
                        Case "decimal", "numeric" : t = New TsqlType(t.Name, 0, 38, If(f.Name = "AVG", Math.Max(6, t.Scale), t.Scale))
                        Case "real" : t = TsqlType.Float
                    End Select
                    If f.Name = "AVG" AndAlso t.IsInteger Then sql = "CAST(" & sql & " AS INTEGER)"
                End If
                Return New Typed(sql, t)
            ' ---- NULL handling ----
            Case "ISNULL"
                Dim a = Arg(f, 0, scope)
                Dim b = Arg(f, 1, scope)
                Return New Typed("ifnull(" & a.Sql & ", " & Coerce(b, a.Type) & ")", If(a.Type, b.Type)) With {.Nullable = b.Nullable}
            Case "COALESCE"
                Dim parts = f.Args.Select(Function(x) Emit(x, scope)).ToList()
                Dim t As TsqlType = Nothing
                For Each p In parts
                    t = Higher(t, p.Type)
                Next
                ' A single argument is passed through unchanged here, whereas SQL Server rejects
                ' COALESCE with fewer than two arguments.
                If parts.Count = 1 Then Return New Typed(parts(0).Sql, t)
                Return New Typed("coalesce(" & String.Join(", ", parts.Select(Function(p) p.Sql)) & ")", t)
            Case "NULLIF"
                Dim a = Arg(f, 0, scope)
                Return New Typed("nullif(" & a.Sql & ", " & Arg(f, 1, scope).Sql & ")", a.Type)
            Case "IIF"
                Dim c = Arg(f, 0, scope)
                Dim a = Arg(f, 1, scope)
                Dim b = Arg(f, 2, scope)
                Return New Typed("CASE WHEN " & c.Sql & " THEN " & a.Sql & " ELSE " & b.Sql & " END", Higher(a.Type, b.Type))
            ' ---- dates ----
            Case "GETDATE", "SYSDATETIME", "CURRENT_TIMESTAMP"
                ' SYSDATETIME uses the same text as GETDATE here: milliseconds padded with four
                ' zeros. SQL Server's datetime2(7) result can carry finer fractions, and its
                ' datetime result is rounded to its own increments.
                Return New Typed(NowSql, If(f.Name = "SYSDATETIME", New TsqlType("datetime2", 0, 27, 7), TsqlType.DateTime)) With {.Nullable = False}
            Case "GETUTCDATE", "SYSUTCDATETIME"
                Return New Typed("strftime('%Y-%m-%d %H:%M:%f0000','now')", If(f.Name = "SYSUTCDATETIME", New TsqlType("datetime2", 0, 27, 7), TsqlType.DateTime)) With {.Nullable = False}
            Case "YEAR", "MONTH", "DAY"
                Return New Typed("tsql_datepart('" & f.Name.ToLowerInvariant() & "', " & Arg(f, 0, scope).Sql & ")", TsqlType.Int)
            Case "DATEPART"
                Return New Typed("tsql_datepart(" & PartName(f) & ", " & Arg(f, 1, scope).Sql & ")", TsqlType.Int)
            Case "DATENAME"
                Return New Typed("tsql_datename(" & PartName(f) & ", " & Arg(f, 1, scope).Sql & ")", TsqlType.NVarChar(30))
            Case "DATEADD"
                Dim d = Arg(f, 2, scope)
                Dim dt = If(d.Type IsNot Nothing AndAlso d.Type.IsDateTime, d.Type, TsqlType.DateTime)
                Return New Typed("tsql_dateadd(" & PartName(f) & ", " & Arg(f, 1, scope).Sql & ", " & d.Sql & ")", dt)
            Case "DATEDIFF", "DATEDIFF_BIG"
                Return New Typed("tsql_datediff(" & PartName(f) & ", " & Arg(f, 1, scope).Sql & ", " & Arg(f, 2, scope).Sql & ")", If(f.Name = "DATEDIFF", TsqlType.Int, TsqlType.BigInt))
            Case "EOMONTH"
                Return New Typed("tsql_eomonth(" & Arg(f, 0, scope).Sql & ")", New TsqlType("date", 0, 10, 0))
            Case "ISDATE"
                Return New Typed("tsql_isdate(" & Arg(f, 0, scope).Sql & ")", TsqlType.Int)
            ' ---- strings ----
            Case "LEN"
                Dim a = Arg(f, 0, scope)
                Return New Typed("length(rtrim(" & a.Sql & ", ' '))", If(a.Type IsNot Nothing AndAlso a.Type.Length = -1, TsqlType.BigInt, TsqlType.Int))
            Case "DATALENGTH"
                Dim a = Arg(f, 0, scope)
                If a.Type IsNot Nothing AndAlso a.Type.IsFixedChar AndAlso a.Type.Length > 0 Then
                    ' char(n)/nchar(n) values are n characters long (padded)
                    Return New Typed("CASE WHEN " & a.Sql & " IS NULL THEN NULL ELSE " & If(a.Type.IsUnicode, a.Type.Length * 2, a.Type.Length) & " END", TsqlType.Int)
                End If
                If a.Type IsNot Nothing AndAlso a.Type.IsUnicode Then Return New Typed("(length(" & a.Sql & ") * 2)", TsqlType.Int)
                Return New Typed("length(CAST(" & a.Sql & " AS BLOB))", TsqlType.Int)
            Case "UPPER", "LOWER", "LTRIM", "RTRIM", "TRIM", "REVERSE"
                Dim a = Arg(f, 0, scope)
                Dim fn = "tsql_" & f.Name.ToLowerInvariant()
                Return New Typed(fn & "(" & a.Sql & ")", StrType(a.Type))
            Case "SUBSTRING"
                Dim a = Arg(f, 0, scope)
                Return New Typed("tsql_substring(" & a.Sql & ", " & Arg(f, 1, scope).Sql & ", " & Arg(f, 2, scope).Sql & ")", StrType(a.Type))
            Case "LEFT", "RIGHT"
                Dim a = Arg(f, 0, scope)
                Return New Typed("tsql_" & f.Name.ToLowerInvariant() & "(" & a.Sql & ", " & Arg(f, 1, scope).Sql & ")", StrType(a.Type))
            Case "REPLACE"
                Dim a = Arg(f, 0, scope)
                Return New Typed("tsql_replace(" & a.Sql & ", " & Arg(f, 1, scope).Sql & ", " & Arg(f, 2, scope).Sql & ")", StrType(a.Type, -1))
            Case "CHARINDEX"
                Return New Typed("tsql_charindex(" & ArgsSql(f, scope) & ")", TsqlType.Int)
            Case "PATINDEX"
                Return New Typed("tsql_patindex(" & ArgsSql(f, scope) & ")", TsqlType.Int)
            Case "REPLICATE"
                Dim a = Arg(f, 0, scope)
                Return New Typed("tsql_replicate(" & a.Sql & ", " & Arg(f, 1, scope).Sql & ")", StrType(a.Type, -1))
            Case "SPACE"
                Return New Typed("tsql_replicate(' ', " & Arg(f, 0, scope).Sql & ")", TsqlType.VarChar(8000))
            Case "STUFF"
                Dim a = Arg(f, 0, scope)
                Return New Typed("tsql_stuff(" & ArgsSql(f, scope) & ")", StrType(a.Type, -1))
            Case "CONCAT"
                Dim parts = f.Args.Select(Function(x) Emit(x, scope)).ToList()
                Dim uni = parts.Any(Function(p) p.Type IsNot Nothing AndAlso p.Type.IsUnicode)
                Return New Typed("(" & String.Join(" || ", parts.Select(Function(p) "ifnull(tsql_cast(" & p.Sql & ", 'nvarchar(max)', '" & If(p.Type Is Nothing, "", p.Type.Name) & "', NULL), '')")) & ")", New TsqlType(If(uni, "nvarchar", "varchar"), If(uni, 4000, 8000))) With {.Nullable = False}
            Case "STR"
                ' The result type is always varchar(10) here and ignores the length argument,
                ' whereas SQL Server sizes STR's result by that argument.
                Return New Typed("tsql_str(" & ArgsSql(f, scope) & ")", TsqlType.VarChar(10))
            Case "CHAR", "NCHAR"
                Return New Typed("char(" & Arg(f, 0, scope).Sql & ")", If(f.Name = "CHAR", New TsqlType("char", 1), New TsqlType("nchar", 1)))
            Case "ASCII", "UNICODE"
                Return New Typed("unicode(" & Arg(f, 0, scope).Sql & ")", TsqlType.Int)
            Case "QUOTENAME"
                ' Only the first argument is used, so a quote character given as the second
                ' argument is ignored. SQL Server would use it as the delimiter, for example
                ' parentheses or double quotes instead of brackets.
                Return New Typed("('[' || replace(" & Arg(f, 0, scope).Sql & ", ']', ']]') || ']')", TsqlType.NVarChar(258))
            ' ---- numbers ----
            Case "ABS", "SIGN"
                Dim a = Arg(f, 0, scope)
                Return New Typed(f.Name.ToLowerInvariant() & "(" & a.Sql & ")", a.Type)
            Case "ROUND"
                Dim a = Arg(f, 0, scope)
                ' A missing length defaults to 0 here, whereas SQL Server requires it. Any third
                ' argument is dropped, whereas SQL Server truncates instead of rounding when it is
                ' nonzero.
                Dim n = If(f.Args.Count > 1, Emit(f.Args(1), scope).Sql, "0")
                Return New Typed("tsql_round(" & a.Sql & ", " & n & ")", a.Type)
            Case "CEILING", "FLOOR"
                Dim a = Arg(f, 0, scope)
                Return New Typed("tsql_" & f.Name.ToLowerInvariant() & "(" & a.Sql & ")", If(a.Type IsNot Nothing AndAlso a.Type.IsExactDecimal AndAlso a.Type.Name <> "money", New TsqlType(a.Type.Name, 0, a.Type.Precision, 0), a.Type))
            Case "POWER", "SQRT", "EXP", "LOG", "LOG10", "SQUARE", "PI", "RAND"
                Return New Typed("tsql_math('" & f.Name.ToLowerInvariant() & "'" & If(f.Args.Count > 0, ", " & ArgsSql(f, scope), "") & ")", TsqlType.Float)
            Case "ISNUMERIC"
                Return New Typed("tsql_isnumeric(" & Arg(f, 0, scope).Sql & ")", TsqlType.Int)
            Case "NEWID"
                Return New Typed("tsql_newid()", New TsqlType("uniqueidentifier")) With {.Nullable = False}
            ' ---- identity ----
            Case "SCOPE_IDENTITY"
                ' This reads the same session value as @@IDENTITY, whereas in SQL Server
                ' SCOPE_IDENTITY ignores identities generated in other scopes such as triggers.
                Return New Typed(AddValue(_s.LastIdentity), TsqlType.Numeric(38, 0))
            Case "IDENT_CURRENT"
                Return New Typed("tsql_ident_current(" & Arg(f, 0, scope).Sql & ")", TsqlType.Numeric(38, 0))
            ' ---- metadata ----
            Case "OBJECT_ID"
                Return New Typed("tsql_object_id(" & ArgsSql(f, scope) & ")", TsqlType.Int)
            Case "OBJECT_NAME"
                Return New Typed("tsql_object_name(" & Arg(f, 0, scope).Sql & ")", TsqlType.NVarChar(128))
            Case "COL_LENGTH"
                Return New Typed("tsql_col_length(" & ArgsSql(f, scope) & ")", New TsqlType("smallint"))
            Case "DB_NAME"
                If f.Args.Count = 0 Then Return New Typed(AddValue(_s.Database), TsqlType.NVarChar(128))
                Return New Typed("tsql_db_name(" & Arg(f, 0, scope).Sql & ")", TsqlType.NVarChar(128))
            Case "DB_ID"
                If f.Args.Count = 0 Then Return New Typed(AddValue(CLng(_s.DatabaseId(_s.Database))), New TsqlType("smallint"))
                Return New Typed("tsql_db_id(" & Arg(f, 0, scope).Sql & ")", New TsqlType("smallint"))
            Case "SUSER_SNAME", "SUSER_NAME", "USER_NAME", "CURRENT_USER", "SYSTEM_USER", "ORIGINAL_LOGIN"
                Return New Typed(AddValue(_s.Login), TsqlType.NVarChar(128))
            Case "HOST_NAME"
                Return New Typed(AddValue(_s.HostName), TsqlType.NVarChar(128))
            Case "APP_NAME"
                Return New Typed(AddValue(_s.AppName), TsqlType.NVarChar(128))
            Case "SERVERPROPERTY"
                Return New Typed("tsql_serverproperty(" & Arg(f, 0, scope).Sql & ")", New TsqlType("sql_variant"))
        End Select
        Throw New TsqlException(195, "'" & f.Name.ToLowerInvariant() & "' is not a recognized built-in function name.", 15)
    End Function

    Private Shared Function StrType(t As TsqlType, Optional len As Integer = 0) As TsqlType
        If t Is Nothing OrElse Not t.IsString Then Return TsqlType.VarChar(If(len = 0, 8000, len))
        Dim name = If(t.IsUnicode, "nvarchar", "varchar")
        Dim l = If(len <> 0, len, t.Length)
        If t.Name = "text" OrElse t.Name = "ntext" Then l = -1
        If l = -1 AndAlso len = -1 AndAlso t.Length <> -1 AndAlso t.Length > 0 Then l = If(t.IsUnicode, 4000, 8000)
        Return New TsqlType(name, l)
    End Function

    ' ================= DML =================
    ''' <summary>Wraps a value written into a column so it is stored as that column's type.</summary>
    Public Function StoreSql(valueSql As String, c As ColumnDef) As String
        Return "tsql_store(" & valueSql & ", '" & c.GetSqlType().ToSql() & "', " & SqlLiteral(c.Name) & ")"
    End Function

    ''' <summary>The SQLite expression for a column's default (Nothing when it has none).</summary>
    Public Function DefaultSql(c As ColumnDef) As String
        If c.DefaultSql Is Nothing Then Return Nothing
        Dim p As New TsqlParser(c.DefaultSql)
        Dim e = p.ParseExpr()
        While TypeOf e Is ParenExpr
            e = CType(e, ParenExpr).Inner
        End While
        Dim lit = TryCast(e, LiteralExpr)
        If lit IsNot Nothing Then
            If lit.Kind = LiteralKind.Null Then Return "NULL"
            Dim v As Object = lit.Text
            If lit.Kind = LiteralKind.Binary Then v = Convert.FromHexString(If(lit.Text.Length Mod 2 = 1, "0" & lit.Text, lit.Text))
            Return SqlLiteral(c.GetSqlType().ToStorage(v))
        End If
        Dim t = Emit(e, New Scope(Nothing))
        If Parameters.Count > 0 Then Throw New TsqlException(128, "The name is not permitted in this context. Valid expressions are constants, constant expressions, and (in some contexts) variables. Column names are not permitted.")
        Return t.Sql
    End Function

    Public Function TranslateInsert(st As InsertStatement, td As TableDef, ByRef identityInsert As Boolean, identityInsertOn As Boolean) As String
        If td.Kind = "V" Then Throw New TsqlException(4405, "View or function '" & td.Name & "' is not updatable because the modification affects multiple base tables.")
        Dim cols As New List(Of ColumnDef)
        If st.Columns IsNot Nothing Then
            For Each n In st.Columns
                Dim c = td.FindColumn(n)
                If c Is Nothing Then Throw New TsqlException(207, "Invalid column name '" & n & "'.")
                If cols.Contains(c) Then Throw New TsqlException(264, "The column name '" & c.Name & "' is specified more than once in the SET clause or column list of an INSERT. A column cannot be assigned more than one value in the same clause. Modify the clause to make sure that a column is updated only once. If this statement modifies rows in a view, make sure that the clause does not update the same column in both a view and underlying table.")
                cols.Add(c)
            Next
        Else
            If identityInsertOn AndAlso td.IdentityColumn IsNot Nothing Then
                Throw New TsqlException(8101, "An explicit value for the identity column in table '" & td.Name & "' can only be specified when a column list is used and IDENTITY_INSERT is ON.")
            End If
            cols.AddRange(td.Columns.Where(Function(c) Not c.Identity))
        End If
        identityInsert = cols.Any(Function(c) c.Identity)
        If identityInsert AndAlso Not identityInsertOn Then
            Throw New TsqlException(544, "Cannot insert explicit value for identity column in table '" & td.Name & "' when IDENTITY_INSERT is set to OFF.")
        End If
        If Not identityInsert AndAlso identityInsertOn AndAlso td.IdentityColumn IsNot Nothing Then
            Throw New TsqlException(545, "Explicit value must be specified for identity column in table '" & td.Name & "' either when IDENTITY_INSERT is set to ON or when a replication user is inserting into a NOT FOR REPLICATION identity column.")
        End If
        Dim target = "INSERT INTO " & Q(td.Name)
        Dim colList = " (" & String.Join(", ", cols.Select(Function(c) Q(c.Name))) & ")"
        If st.DefaultValues Then Return target & " DEFAULT VALUES"
        Dim scope As New Scope(Nothing)
        If st.Rows IsNot Nothing Then
            Dim rows As New List(Of String)
            For Each row In st.Rows
                If row.Count > cols.Count Then Throw New TsqlException(110, "There are fewer columns in the INSERT statement than values specified in the VALUES clause. The number of values in the VALUES clause must match the number of columns specified in the INSERT statement.")
                If row.Count < cols.Count Then Throw New TsqlException(109, "There are more columns in the INSERT statement than values specified in the VALUES clause. The number of values in the VALUES clause must match the number of columns specified in the INSERT statement.")
                Dim vals As New List(Of String)
                For i = 0 To cols.Count - 1
                    If row(i) Is Nothing Then
                        vals.Add(If(DefaultSql(cols(i)), "NULL"))
                    Else
                        vals.Add(StoreSql(Emit(row(i), scope).Sql, cols(i)))
                    End If
                Next
                rows.Add("(" & String.Join(", ", vals) & ")")
            Next
            Return target & colList & " VALUES " & String.Join(", ", rows)
        End If
        Dim qcols As New List(Of BoundColumn)
        Dim qsql = TranslateQuery(st.Query, Nothing, qcols)
        If qcols.Count <> cols.Count Then Throw New TsqlException(120, "The select list for the INSERT statement contains " & If(qcols.Count < cols.Count, "fewer", "more") & " items than the insert list. The number of SELECT values must match the number of INSERT columns.")
        Dim names = Enumerable.Range(0, cols.Count).Select(Function(i) "c" & i).ToList()
        Return "WITH __src(" & String.Join(", ", names) & ") AS (" & qsql & ") " & target & colList &
            " SELECT " & String.Join(", ", Enumerable.Range(0, cols.Count).Select(Function(i) StoreSql(names(i), cols(i)))) & " FROM __src"
    End Function

    Public Function TranslateUpdate(st As UpdateStatement, td As TableDef) As String
        If td.Kind = "V" Then Throw New TsqlException(4405, "View or function '" & td.Name & "' is not updatable because the modification affects multiple base tables.")
        ' UPDATE with a FROM clause always raises error 40000 here, whereas SQL Server supports it
        ' to join other tables into the update.
        If st.From.Count > 0 Then Throw New TsqlException(40000, "UPDATE ... FROM is not supported by this server.")
        Dim scope As New Scope(Nothing)
        Dim si As New SourceInfo With {.Name = td.Name, .TableName = td.Name}
        For Each c In td.Columns
            si.Columns.Add(New BoundColumn With {.Name = c.Name, .Type = c.GetSqlType(), .Nullable = c.Nullable, .IsIdentity = c.Identity})
        Next
        scope.Sources.Add(si)
        Dim sets As New List(Of String)
        For i = 0 To st.SetColumns.Count - 1
            Dim name = st.SetColumns(i).Last()
            Dim c = td.FindColumn(name)
            If c Is Nothing Then Throw New TsqlException(207, "Invalid column name '" & name & "'.")
            If c.Identity Then Throw New TsqlException(8102, "Cannot update identity column '" & c.Name & "'.")
            Dim v = st.SetValues(i)
            sets.Add(Q(c.Name) & " = " & If(v Is Nothing, If(DefaultSql(c), "NULL"), StoreSql(Emit(v, scope).Sql, c)))
        Next
        Dim sql = "UPDATE " & Q(td.Name) & " SET " & String.Join(", ", sets)
        If st.Where IsNot Nothing Then sql &= " WHERE " & Emit(st.Where, scope).Sql
        Return sql
    End Function

    Public Function TranslateDelete(st As DeleteStatement, td As TableDef) As String
        ' Any FROM clause, joined or not, raises error 40000 here, whereas SQL Server supports
        ' DELETE ... FROM with joins.
        If st.From.Count > 0 Then Throw New TsqlException(40000, "DELETE ... FROM ... JOIN is not supported by this server.")
        Dim scope As New Scope(Nothing)
        Dim si As New SourceInfo With {.Name = td.Name, .TableName = td.Name}
        For Each c In td.Columns
            si.Columns.Add(New BoundColumn With {.Name = c.Name, .Type = c.GetSqlType(), .Nullable = c.Nullable})
        Next
        scope.Sources.Add(si)
        Dim sql = "DELETE FROM " & Q(td.Name)
        If st.Where IsNot Nothing Then sql &= " WHERE " & Emit(st.Where, scope).Sql
        Return sql
    End Function

    ''' <summary>A standalone expression (IF conditions, SET @v = ..., PRINT).</summary>
    Public Function TranslateScalar(e As Expr, ByRef type As TsqlType) As String
        Dim t = Emit(e, New Scope(Nothing))
        type = t.Type
        Return t.Sql
    End Function
End Class
