' Stand-in for Microsoft SQL Server: a recursive-descent parser from T-SQL tokens to the syntax tree
' (queries, DML, the DDL of schema scripts and upgrades, variables, transactions, IF/BEGIN...END).
Imports System.Globalization

Public Class TsqlParser
    Private ReadOnly _toks As List(Of Token)
    Private ReadOnly _sql As String
    Private _p As Integer

    Private Shared ReadOnly Reserved As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "ADD", "ALL", "ALTER", "AND", "ANY", "AS", "ASC", "BEGIN", "BETWEEN", "BREAK", "BY", "CASCADE", "CASE", "CHECK",
        "CLUSTERED", "COLLATE", "COLUMN", "COMMIT", "CONSTRAINT", "CONTINUE", "CREATE", "CROSS", "CURRENT",
        "DEALLOCATE", "DECLARE", "DEFAULT", "DELETE", "DENY", "DESC", "DISTINCT", "DROP", "ELSE", "END",
        "ESCAPE", "EXCEPT", "EXEC", "EXECUTE", "EXISTS", "FETCH", "FOR", "FOREIGN", "FROM", "FULL", "GO", "GOTO", "GRANT",
        "GROUP", "HAVING", "IDENTITY", "IF", "IN", "INDEX", "INNER", "INSERT", "INTERSECT", "INTO", "IS", "JOIN", "KEY",
        "LEFT", "LIKE", "MERGE", "NOCHECK", "NONCLUSTERED", "NOT", "NULL", "OF", "OFF", "ON", "OPEN", "OPTION", "OR",
        "ORDER", "OUTER", "OVER", "PRIMARY", "PRINT", "PROC", "PROCEDURE", "RAISERROR", "REFERENCES", "RETURN", "REVOKE",
        "RIGHT", "ROLLBACK", "SAVE", "SELECT", "SET", "TABLE", "THEN", "TO", "TOP", "TRAN", "TRANSACTION", "TRUNCATE",
        "UNION", "UNIQUE", "UPDATE", "USE", "VALUES", "VIEW", "WHEN", "WHERE", "WHILE", "WITH", "OUTPUT", "APPLY"}

    Public Sub New(sql As String)
        _sql = sql
        _toks = TsqlLexer.Tokenize(sql)
    End Sub

    ' ---------------- token helpers ----------------
    Private ReadOnly Property Cur As Token
        Get
            Return _toks(_p)
        End Get
    End Property

    Private Function Peek(Optional k As Integer = 1) As Token
        Return _toks(Math.Min(_p + k, _toks.Count - 1))
    End Function

    Private Function Advance() As Token
        Dim t = _toks(_p)
        If _p < _toks.Count - 1 Then _p += 1
        Return t
    End Function

    Private Function AcceptWord(w As String) As Boolean
        If Cur.IsWord(w) Then Advance() : Return True
        Return False
    End Function

    Private Function AcceptOp(o As String) As Boolean
        If Cur.IsOp(o) Then Advance() : Return True
        Return False
    End Function

    Private Function Fail() As TsqlException
        Dim t = Cur
        Dim ex As TsqlException
        If t.Kind = TokKind.EOF Then
            ex = New TsqlException(102, "Incorrect syntax near '" & If(_p > 0, _toks(_p - 1).ToString(), "") & "'.", 15)
        ElseIf t.Kind = TokKind.Ident AndAlso Reserved.Contains(t.Text) Then
            ex = New TsqlException(156, "Incorrect syntax near the keyword '" & t.Text.ToUpperInvariant() & "'.", 15)
        Else
            ex = New TsqlException(102, "Incorrect syntax near '" & t.ToString() & "'.", 15)
        End If
        ex.LineNo = t.Line
        Return ex
    End Function

    Private Sub ExpectWord(w As String)
        If Not AcceptWord(w) Then Throw Fail()
    End Sub

    Private Sub ExpectOp(o As String)
        If Not AcceptOp(o) Then Throw Fail()
    End Sub

    Private Function IsReservedWord(t As Token) As Boolean
        Return t.Kind = TokKind.Ident AndAlso Reserved.Contains(t.Text)
    End Function

    Private Function ExpectName() As String
        If Cur.Kind = TokKind.QuotedIdent Then Return Advance().Text
        If Cur.Kind = TokKind.Ident AndAlso Not IsReservedWord(Cur) Then Return Advance().Text
        Throw Fail()
    End Function

    ''' <summary>Any identifier, reserved or not (used where only a name can follow).</summary>
    Private Function ExpectAnyName() As String
        If Cur.IsName Then Return Advance().Text
        Throw Fail()
    End Function

    ''' <summary>Multi-part name: a.b.c, with empty parts allowed (master..sysdatabases).</summary>
    Private Function ParseMultiName() As List(Of String)
        Dim parts As New List(Of String)
        parts.Add(ExpectAnyName())
        While Cur.IsOp(".")
            Advance()
            If Cur.IsOp(".") Then
                parts.Add("")
                Continue While
            End If
            parts.Add(ExpectAnyName())
        End While
        Return parts
    End Function

    Private Function TextBetween(startTok As Integer, endTok As Integer) As String
        Dim s = _toks(startTok).Pos
        Dim e = If(endTok < _toks.Count, _toks(endTok).Pos, _sql.Length)
        Return _sql.Substring(s, Math.Max(0, e - s)).Trim()
    End Function

    ' ---------------- batch ----------------
    Public Function ParseBatch() As List(Of Statement)
        Dim list As New List(Of Statement)
        While Cur.Kind <> TokKind.EOF
            If AcceptOp(";") Then Continue While
            list.Add(ParseStatement())
        End While
        Return list
    End Function

    Private Function ParseStatement() As Statement
        Dim line = Cur.Line
        Dim s = ParseStatementInner()
        s.Line = line
        AcceptOp(";")
        Return s
    End Function

    Private Function ParseStatementInner() As Statement
        Dim t = Cur
        If t.IsOp("(") Then Return New SelectStatement With {.Query = ParseQuery()}
        If t.Kind <> TokKind.Ident Then Throw Fail()
        Select Case t.Text.ToUpperInvariant()
            Case "SELECT" : Return New SelectStatement With {.Query = ParseQuery()}
            Case "INSERT" : Return ParseInsert()
            Case "UPDATE" : Return ParseUpdate()
            Case "DELETE" : Return ParseDelete()
            Case "CREATE" : Return ParseCreate()
            Case "ALTER" : Return ParseAlter()
            Case "DROP" : Return ParseDrop()
            Case "TRUNCATE"
                Advance() : ExpectWord("TABLE")
                Return New TruncateStatement With {.Table = ParseMultiName()}
            Case "USE"
                Advance()
                Return New UseStatement With {.Name = ExpectAnyName()}
            Case "SET" : Return ParseSet()
            Case "DECLARE" : Return ParseDeclare()
            Case "BEGIN"
                Advance()
                If Cur.IsWord("TRAN") OrElse Cur.IsWord("TRANSACTION") Then
                    Advance()
                    Return New TransactionStatement With {.Action = "BEGIN", .Name = ParseTranName()}
                End If
                If Cur.IsWord("DISTRIBUTED") Then
                    Advance() : Advance()
                    Return New TransactionStatement With {.Action = "BEGIN", .Name = ParseTranName()}
                End If
                Dim block As New BlockStatement()
                While Not Cur.IsWord("END")
                    If Cur.Kind = TokKind.EOF Then Throw Fail()
                    If AcceptOp(";") Then Continue While
                    block.Body.Add(ParseStatement())
                End While
                Advance()
                Return block
            Case "COMMIT", "ROLLBACK", "SAVE"
                Dim action = Advance().Text.ToUpperInvariant()
                If Not (AcceptWord("TRAN") OrElse AcceptWord("TRANSACTION") OrElse AcceptWord("WORK")) AndAlso action = "SAVE" Then Throw Fail()
                Return New TransactionStatement With {.Action = action, .Name = ParseTranName()}
            Case "IF"
                Advance()
                Dim st As New IfStatement With {.Condition = ParseExpr()}
                st.ThenPart = ParseStatement()
                If AcceptWord("ELSE") Then st.ElsePart = ParseStatement()
                Return st
            Case "PRINT"
                Advance()
                Return New PrintStatement With {.Value = ParseExpr()}
            Case "EXEC", "EXECUTE"
                Advance()
                ' EXEC here needs a procedure name first, so EXEC @rc = proc and EXEC ('dynamic
                ' text') fail, and an argument followed by OUTPUT ends the loop and then fails as
                ' a new statement; SQL Server accepts all three.
                Dim ex As New ExecStatement With {.Name = ParseMultiName()}
                While Cur.Kind <> TokKind.EOF AndAlso Not Cur.IsOp(";") AndAlso Not (Cur.Kind = TokKind.Ident AndAlso IsReservedWord(Cur))
                    If Cur.Kind = TokKind.Variable AndAlso Peek().IsOp("=") Then
                        ex.ArgNames.Add(Advance().Text) : Advance()
                    Else
                        ex.ArgNames.Add(Nothing)
                    End If
                    ex.Args.Add(ParseExpr())
                    If Not AcceptOp(",") Then Exit While
                End While
                Return ex
            Case "RETURN"
                Advance()
                ' No return value is parsed: RETURN 0 leaves the number to be read as the next
                ' statement, which fails, whereas SQL Server takes an integer expression after
                ' RETURN.
                Return New ReturnStatement()
            Case "WITH"
                Throw New TsqlException(40000, "Common table expressions are not supported by this server.")
        End Select
        ' Statements SQL Server accepts but this switch has no case for, such as WHILE, BREAK,
        ' GOTO, RAISERROR, THROW and BEGIN TRY ... END CATCH (whose TRY word arrives here from the
        ' block branch), end as syntax errors.
        Throw Fail()
    End Function

    Private Function ParseTranName() As String
        If Cur.Kind = TokKind.Ident AndAlso Not IsReservedWord(Cur) Then Return Advance().Text
        If Cur.Kind = TokKind.QuotedIdent Then Return Advance().Text
        If Cur.Kind = TokKind.Variable Then Return Advance().Text
        Return Nothing
    End Function

    ' ---------------- SET / DECLARE ----------------
    Private Function ParseSet() As Statement
        ExpectWord("SET")
        If Cur.Kind = TokKind.Variable Then
            Dim st As New SetVariableStatement With {.Name = Advance().Text}
            If Cur.Kind = TokKind.Op AndAlso (Cur.Text = "=" OrElse Cur.Text = "+=" OrElse Cur.Text = "-=" OrElse Cur.Text = "*=" OrElse Cur.Text = "/=") Then
                st.Op = Advance().Text
            Else
                Throw Fail()
            End If
            st.Value = ParseExpr()
            Return st
        End If
        Dim so As New SetOptionStatement()
        If Cur.IsWord("IDENTITY_INSERT") Then
            Advance()
            so.Options.Add("IDENTITY_INSERT")
            so.Table = ParseMultiName()
            so.Value = ExpectAnyName().ToUpperInvariant()
            Return so
        End If
        If Cur.IsWord("TRANSACTION") Then
            ' SET TRANSACTION ISOLATION LEVEL ...
            While Cur.Kind = TokKind.Ident AndAlso Not (Cur.IsWord("SET") OrElse Cur.IsWord("SELECT") OrElse Cur.IsWord("INSERT") OrElse Cur.IsWord("UPDATE") OrElse Cur.IsWord("DELETE") OrElse Cur.IsWord("BEGIN") OrElse Cur.IsWord("IF"))
                so.Options.Add(Advance().Text.ToUpperInvariant())
            End While
            Return so
        End If
        Do
            so.Options.Add(ExpectAnyName().ToUpperInvariant())
        Loop While AcceptOp(",")
        ' value: ON / OFF / a word / number / string
        If Cur.Kind = TokKind.Ident OrElse Cur.Kind = TokKind.Number OrElse Cur.Kind = TokKind.Str OrElse Cur.Kind = TokKind.NStr Then
            so.Value = Advance().Text.ToUpperInvariant()
        ElseIf Cur.IsOp("-") AndAlso Peek().Kind = TokKind.Number Then
            Advance() : so.Value = "-" & Advance().Text
        Else
            Throw Fail()
        End If
        Return so
    End Function

    Private Function ParseDeclare() As Statement
        ExpectWord("DECLARE")
        Dim st As New DeclareStatement()
        Do
            If Cur.Kind <> TokKind.Variable Then Throw Fail()
            st.Names.Add(Advance().Text)
            AcceptWord("AS")
            ' A table variable such as DECLARE @t TABLE (...) fails here, because ParseType
            ' accepts only numbers or MAX inside the parentheses; SQL Server supports table
            ' variables.
            st.Types.Add(ParseType(False))
            If AcceptOp("=") Then st.Values.Add(ParseExpr()) Else st.Values.Add(Nothing)
        Loop While AcceptOp(",")
        Return st
    End Function

    ''' <summary>type name [ ( n | MAX [, n] ) ]</summary>
    Public Function ParseType(forCast As Boolean) As TsqlType
        Dim parts = ParseMultiName()
        Dim name = parts(parts.Count - 1)
        If name.Equals("double", StringComparison.OrdinalIgnoreCase) Then AcceptWord("PRECISION")
        If (name.Equals("national", StringComparison.OrdinalIgnoreCase)) Then name = "n" & ExpectAnyName()
        If (name.Equals("char", StringComparison.OrdinalIgnoreCase) OrElse name.Equals("nchar", StringComparison.OrdinalIgnoreCase) OrElse name.Equals("character", StringComparison.OrdinalIgnoreCase)) AndAlso Cur.IsWord("VARYING") Then
            Advance()
            name = If(name.StartsWith("n", StringComparison.OrdinalIgnoreCase), "nvarchar", "varchar")
        End If
        Dim args As New List(Of Integer)
        If Cur.IsOp("(") Then
            Advance()
            Do
                If Cur.IsWord("MAX") Then
                    Advance() : args.Add(-1)
                ElseIf Cur.Kind = TokKind.Number Then
                    args.Add(Integer.Parse(Advance().Text, CultureInfo.InvariantCulture))
                Else
                    Throw Fail()
                End If
            Loop While AcceptOp(",")
            ExpectOp(")")
        End If
        Return TsqlType.Create(name, args, forCast)
    End Function

    ' ---------------- queries ----------------
    Public Function ParseQuery() As QueryExpr
        Dim q As New QueryExpr()
        q.Cores.Add(ParseCoreOrParen(q))
        While Cur.IsWord("UNION") OrElse Cur.IsWord("EXCEPT") OrElse Cur.IsWord("INTERSECT")
            Dim op = Advance().Text.ToUpperInvariant()
            If op = "UNION" AndAlso AcceptWord("ALL") Then op = "UNION ALL"
            q.SetOps.Add(op)
            q.Cores.Add(ParseCoreOrParen(q))
        End While
        If Cur.IsWord("ORDER") Then
            Advance() : ExpectWord("BY")
            ' OFFSET ... FETCH paging after ORDER BY is not parsed: the OFFSET word is left over
            ' and fails as the next statement, unlike in SQL Server.
            q.OrderBy = ParseOrderList()
        End If
        If Cur.IsWord("OPTION") Then
            ' Query hints in OPTION (...) are skipped and dropped from the tree, while SQL Server
            ' applies them.
            Advance() : SkipParens()
        End If
        Return q
    End Function

    Private Function ParseCoreOrParen(q As QueryExpr) As SelectCore
        If Cur.IsOp("(") Then
            ' (SELECT ...) as a whole query in parentheses: only a single core is kept
            Advance()
            Dim inner = ParseQuery()
            ExpectOp(")")
            If inner.Cores.Count = 1 AndAlso inner.OrderBy.Count = 0 Then Return inner.Cores(0)
            ' Merging the inner cores and set operators into the outer flat list loses the
            ' parentheses, so A EXCEPT (B UNION C) is kept as A EXCEPT B UNION C, and an ORDER BY
            ' inside the parentheses is discarded; SQL Server keeps the grouping.
            For i = 0 To inner.Cores.Count - 2
                q.Cores.Add(inner.Cores(i))
                q.SetOps.Add(inner.SetOps(i))
            Next
            Return inner.Cores(inner.Cores.Count - 1)
        End If
        Return ParseSelectCore()
    End Function

    Private Function ParseOrderList() As List(Of OrderItem)
        Dim list As New List(Of OrderItem)
        Do
            Dim oi As New OrderItem With {.Value = ParseExpr()}
            If AcceptWord("DESC") Then
                oi.Desc = True
            Else
                AcceptWord("ASC")
            End If
            list.Add(oi)
        Loop While AcceptOp(",")
        Return list
    End Function

    Private Sub SkipParens()
        ExpectOp("(")
        Dim depth = 1
        While depth > 0 AndAlso Cur.Kind <> TokKind.EOF
            If Cur.IsOp("(") Then depth += 1
            If Cur.IsOp(")") Then depth -= 1
            Advance()
        End While
    End Sub

    Private Function ParseSelectCore() As SelectCore
        ExpectWord("SELECT")
        Dim c As New SelectCore()
        If AcceptWord("DISTINCT") Then
            c.Distinct = True
        Else
            AcceptWord("ALL")
        End If
        If AcceptWord("TOP") Then
            If Cur.IsOp("(") Then
                Advance() : c.Top = ParseExpr() : ExpectOp(")")
            ElseIf Cur.Kind = TokKind.Number OrElse Cur.Kind = TokKind.Variable Then
                c.Top = ParsePrimary()
            Else
                Throw Fail()
            End If
            If AcceptWord("PERCENT") Then c.TopPercent = True
            ' WITH TIES is consumed but not recorded in the tree, although in SQL Server it adds
            ' the rows tied with the last one returned.
            If Cur.IsWord("WITH") AndAlso Peek().IsWord("TIES") Then Advance() : Advance()
        End If
        Do
            c.Items.Add(ParseSelectItem())
        Loop While AcceptOp(",")
        If AcceptWord("INTO") Then c.IntoTable = ParseMultiName()
        If AcceptWord("FROM") Then c.From = ParseFromList()
        If AcceptWord("WHERE") Then c.Where = ParseExpr()
        If Cur.IsWord("GROUP") Then
            Advance() : ExpectWord("BY")
            Do
                c.GroupBy.Add(ParseExpr())
            Loop While AcceptOp(",")
        End If
        If AcceptWord("HAVING") Then c.Having = ParseExpr()
        Return c
    End Function

    Private Function ParseSelectItem() As SelectItem
        Dim it As New SelectItem()
        If Cur.IsOp("*") Then
            Advance()
            it.Value = New StarExpr()
            Return it
        End If
        ' qualifier.*
        If Cur.IsName Then
            Dim k = 0
            Dim parts As New List(Of String)
            While Peek(k).IsName AndAlso Peek(k + 1).IsOp(".")
                parts.Add(Peek(k).Text)
                k += 2
            End While
            If parts.Count > 0 AndAlso Peek(k).IsOp("*") Then
                _p += k + 1
                it.Value = New StarExpr With {.Qualifier = parts}
                Return it
            End If
        End If
        ' @v = expr
        If Cur.Kind = TokKind.Variable AndAlso Peek().IsOp("=") Then
            it.AssignVar = Advance().Text
            Advance()
            it.Value = ParseExpr()
            Return it
        End If
        ' alias = expr
        If (Cur.Kind = TokKind.QuotedIdent OrElse (Cur.Kind = TokKind.Ident AndAlso Not IsReservedWord(Cur))) AndAlso Peek().IsOp("=") Then
            it.Alias = Advance().Text
            Advance()
            it.Value = ParseExpr()
            Return it
        End If
        If (Cur.Kind = TokKind.Str) AndAlso Peek().IsOp("=") Then
            it.Alias = Advance().Text
            Advance()
            it.Value = ParseExpr()
            Return it
        End If
        it.Value = ParseExpr()
        If AcceptWord("AS") Then
            If Cur.Kind = TokKind.Str OrElse Cur.Kind = TokKind.NStr Then
                it.Alias = Advance().Text
            Else
                it.Alias = ExpectAnyName()
            End If
        ElseIf Cur.Kind = TokKind.QuotedIdent OrElse (Cur.Kind = TokKind.Ident AndAlso Not IsReservedWord(Cur)) OrElse Cur.Kind = TokKind.Str Then
            it.Alias = Advance().Text
        End If
        Return it
    End Function

    Private Function ParseFromList() As List(Of TableSource)
        Dim list As New List(Of TableSource)
        Do
            list.Add(ParseJoinedSource())
        Loop While AcceptOp(",")
        Return list
    End Function

    Private Function ParseJoinedSource() As TableSource
        Dim left = ParseTablePrimary()
        Do
            Dim jt As String = Nothing
            If Cur.IsWord("JOIN") Then
                jt = "INNER" : Advance()
            ElseIf Cur.IsWord("INNER") Then
                Advance() : ExpectWord("JOIN") : jt = "INNER"
            ElseIf Cur.IsWord("LEFT") OrElse Cur.IsWord("RIGHT") OrElse Cur.IsWord("FULL") Then
                jt = Advance().Text.ToUpperInvariant()
                AcceptWord("OUTER")
                ExpectWord("JOIN")
            ElseIf Cur.IsWord("CROSS") AndAlso Peek().IsWord("JOIN") Then
                Advance() : Advance() : jt = "CROSS"
            Else
                Exit Do
            End If
            Dim j As New JoinSource With {.Left = left, .JoinType = jt}
            j.Right = ParseTablePrimary()
            If jt <> "CROSS" Then
                ExpectWord("ON")
                j.OnExpr = ParseExpr()
            End If
            left = j
        Loop
        Return left
    End Function

    Private Shared ReadOnly HintWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "NOLOCK", "READUNCOMMITTED", "UPDLOCK", "ROWLOCK", "HOLDLOCK", "TABLOCK", "TABLOCKX", "PAGLOCK", "READPAST",
        "SERIALIZABLE", "REPEATABLEREAD", "READCOMMITTED", "XLOCK", "NOWAIT", "INDEX", "FORCESEEK", "FORCESCAN", "SNAPSHOT"}

    Private Function ParseTablePrimary() As TableSource
        If Cur.IsOp("(") Then
            If Peek().IsWord("SELECT") OrElse (Peek().IsOp("(") AndAlso LooksLikeQuery(_p + 1)) Then
                Advance()
                Dim d As New DerivedTable With {.Query = ParseQuery()}
                ExpectOp(")")
                AcceptWord("AS")
                d.Alias = ExpectName()
                Return d
            End If
            Advance()
            Dim inner = ParseJoinedSource()
            ExpectOp(")")
            Return New ParenSource With {.Inner = inner}
        End If
        Dim nt As New NamedTable With {.Parts = ParseMultiName()}
        If AcceptWord("AS") Then
            nt.Alias = ExpectName()
        ElseIf Cur.Kind = TokKind.QuotedIdent OrElse (Cur.Kind = TokKind.Ident AndAlso Not IsReservedWord(Cur)) Then
            nt.Alias = Advance().Text
        End If
        ' table hints: WITH (NOLOCK) or the old form (NOLOCK)
        If Cur.IsWord("WITH") AndAlso Peek().IsOp("(") Then
            Advance() : SkipParens()
        ElseIf Cur.IsOp("(") AndAlso Peek().Kind = TokKind.Ident AndAlso HintWords.Contains(Peek().Text) Then
            SkipParens()
        End If
        Return nt
    End Function

    Private Function LooksLikeQuery(i As Integer) As Boolean
        While i < _toks.Count AndAlso _toks(i).IsOp("(")
            i += 1
        End While
        Return i < _toks.Count AndAlso _toks(i).IsWord("SELECT")
    End Function

    ' ---------------- expressions ----------------
    Public Function ParseExpr() As Expr
        Return ParseOr()
    End Function

    Private Function ParseOr() As Expr
        Dim l = ParseAnd()
        While Cur.IsWord("OR")
            Advance()
            l = New BinaryExpr("OR", l, ParseAnd())
        End While
        Return l
    End Function

    Private Function ParseAnd() As Expr
        Dim l = ParseNot()
        While Cur.IsWord("AND")
            Advance()
            l = New BinaryExpr("AND", l, ParseNot())
        End While
        Return l
    End Function

    Private Function ParseNot() As Expr
        If Cur.IsWord("NOT") Then
            Advance()
            Return New UnaryExpr("NOT", ParseNot())
        End If
        Return ParsePredicate()
    End Function

    Private Function ParsePredicate() As Expr
        If Cur.IsWord("EXISTS") Then
            Advance() : ExpectOp("(")
            Dim q = ParseQuery()
            ExpectOp(")")
            Return New ExistsExpr With {.Query = q}
        End If
        Dim l = ParseAdditive()
        Do
            If Cur.Kind = TokKind.Op Then
                Select Case Cur.Text
                    ' Comparisons such as = ANY (SELECT ...) or > ALL (SELECT ...) fail, because
                    ' ANY and ALL are reserved and rejected in ParsePrimary; SQL Server accepts
                    ' these subquery comparisons.
                    Case "=", "<>", "!=", "<", ">", "<=", ">=", "!<", "!>"
                        Dim op = Advance().Text
                        If op = "!=" Then op = "<>"
                        If op = "!<" Then op = ">="
                        If op = "!>" Then op = "<="
                        l = New BinaryExpr(op, l, ParseAdditive())
                        Continue Do
                End Select
                Exit Do
            End If
            Dim negated = False
            If Cur.IsWord("NOT") AndAlso (Peek().IsWord("LIKE") OrElse Peek().IsWord("IN") OrElse Peek().IsWord("BETWEEN")) Then
                Advance() : negated = True
            End If
            If AcceptWord("LIKE") Then
                Dim le As New LikeExpr With {.Value = l, .Pattern = ParseAdditive(), .Negated = negated}
                If AcceptWord("ESCAPE") Then le.Escape = ParseAdditive()
                l = le
            ElseIf AcceptWord("IN") Then
                Dim ie As New InExpr With {.Value = l, .Negated = negated}
                ExpectOp("(")
                If Cur.IsWord("SELECT") Then
                    ie.Query = ParseQuery()
                Else
                    ie.List = New List(Of Expr)
                    Do
                        ie.List.Add(ParseExpr())
                    Loop While AcceptOp(",")
                End If
                ExpectOp(")")
                l = ie
            ElseIf AcceptWord("BETWEEN") Then
                Dim be As New BetweenExpr With {.Value = l, .Negated = negated}
                be.Low = ParseAdditive()
                ExpectWord("AND")
                be.High = ParseAdditive()
                l = be
            ElseIf Cur.IsWord("IS") Then
                Advance()
                Dim isn As New IsNullExpr With {.Value = l}
                If AcceptWord("NOT") Then isn.Negated = True
                ExpectWord("NULL")
                l = isn
            Else
                Exit Do
            End If
        Loop
        Return l
    End Function

    Private Function ParseAdditive() As Expr
        Dim l = ParseMultiplicative()
        While Cur.Kind = TokKind.Op AndAlso (Cur.Text = "+" OrElse Cur.Text = "-" OrElse Cur.Text = "&" OrElse Cur.Text = "|" OrElse Cur.Text = "^")
            Dim op = Advance().Text
            l = New BinaryExpr(op, l, ParseMultiplicative())
        End While
        Return l
    End Function

    Private Function ParseMultiplicative() As Expr
        Dim l = ParseUnary()
        While Cur.Kind = TokKind.Op AndAlso (Cur.Text = "*" OrElse Cur.Text = "/" OrElse Cur.Text = "%")
            Dim op = Advance().Text
            l = New BinaryExpr(op, l, ParseUnary())
        End While
        Return l
    End Function

    Private Function ParseUnary() As Expr
        If Cur.Kind = TokKind.Op AndAlso (Cur.Text = "-" OrElse Cur.Text = "+" OrElse Cur.Text = "~") Then
            Dim op = Advance().Text
            Dim operand = ParseUnary()
            If op = "-" AndAlso TypeOf operand Is LiteralExpr AndAlso CType(operand, LiteralExpr).Kind = LiteralKind.Number Then
                Return New LiteralExpr(LiteralKind.Number, "-" & CType(operand, LiteralExpr).Text)
            End If
            Return New UnaryExpr(op, operand)
        End If
        Return ParsePrimary()
    End Function

    Private Function ParsePrimary() As Expr
        Dim t = Cur
        Select Case t.Kind
            Case TokKind.Number
                Advance() : Return New LiteralExpr(LiteralKind.Number, t.Text)
            Case TokKind.Str
                Advance() : Return New LiteralExpr(LiteralKind.Str, t.Text)
            Case TokKind.NStr
                Advance() : Return New LiteralExpr(LiteralKind.NStr, t.Text)
            Case TokKind.Binary
                Advance() : Return New LiteralExpr(LiteralKind.Binary, t.Text)
            Case TokKind.Variable
                Advance() : Return New VarExpr(t.Text)
            Case TokKind.GlobalVar
                Advance() : Return New GlobalExpr(t.Text.ToUpperInvariant())
            Case TokKind.Op
                If t.Text = "(" Then
                    Advance()
                    If Cur.IsWord("SELECT") OrElse (Cur.IsOp("(") AndAlso LooksLikeQuery(_p)) Then
                        Dim q = ParseQuery()
                        ExpectOp(")")
                        Return New SubqueryExpr With {.Query = q}
                    End If
                    Dim inner = ParseExpr()
                    ExpectOp(")")
                    Return New ParenExpr(inner)
                End If
                Throw Fail()
            Case TokKind.Ident, TokKind.QuotedIdent
                If t.Kind = TokKind.Ident Then
                    Select Case t.Text.ToUpperInvariant()
                        Case "NULL"
                            Advance() : Return New LiteralExpr(LiteralKind.Null, "NULL")
                        Case "CASE"
                            Return ParseCase()
                        Case "CAST", "TRY_CAST"
                            If Peek().IsOp("(") Then
                                Advance() : Advance()
                                Dim ce As New CastExpr With {.Value = ParseExpr(), .IsTry = t.Text.StartsWith("TRY", StringComparison.OrdinalIgnoreCase)}
                                ExpectWord("AS")
                                ce.Target = ParseType(True)
                                ExpectOp(")")
                                Return ce
                            End If
                        Case "CONVERT", "TRY_CONVERT"
                            If Peek().IsOp("(") Then
                                Advance() : Advance()
                                Dim ce As New CastExpr With {.IsTry = t.Text.StartsWith("TRY", StringComparison.OrdinalIgnoreCase)}
                                ce.Target = ParseType(True)
                                ExpectOp(",")
                                ce.Value = ParseExpr()
                                If AcceptOp(",") Then ce.Style = ParseExpr()
                                ExpectOp(")")
                                Return ce
                            End If
                        Case "CURRENT_TIMESTAMP"
                            Advance() : Return New FuncExpr With {.Name = "GETDATE"}
                        ' In SQL Server, CURRENT_USER, SESSION_USER and USER give the database
                        ' user name, and only SYSTEM_USER gives the login name; here all four
                        ' become SUSER_SNAME.
                        Case "CURRENT_USER", "SESSION_USER", "SYSTEM_USER", "USER"
                            If Not Peek().IsOp("(") Then
                                Advance() : Return New FuncExpr With {.Name = "SUSER_SNAME"}
                            End If
                        Case "EXISTS"
                            Return ParsePredicate()
                    End Select
                    If IsReservedWord(t) AndAlso Not (Peek().IsOp("(") AndAlso (t.IsWord("LEFT") OrElse t.IsWord("RIGHT"))) Then Throw Fail()
                End If
                Dim parts = ParseMultiName()
                If Cur.IsOp("(") Then
                    Advance()
                    Dim f As New FuncExpr With {.Name = parts(parts.Count - 1).ToUpperInvariant()}
                    If Cur.IsOp("*") Then
                        Advance() : f.Star = True
                    ElseIf Not Cur.IsOp(")") Then
                        If AcceptWord("DISTINCT") Then
                            f.Distinct = True
                        Else
                            AcceptWord("ALL")
                        End If
                        If f.Name = "DATEADD" OrElse f.Name = "DATEDIFF" OrElse f.Name = "DATEPART" OrElse f.Name = "DATENAME" OrElse f.Name = "DATEDIFF_BIG" Then
                            ' the date part is a bare word
                            f.Args.Add(New LiteralExpr(LiteralKind.Str, ExpectAnyName()))
                            If Not AcceptOp(",") Then Throw Fail()
                        End If
                        Do
                            f.Args.Add(ParseExpr())
                        Loop While AcceptOp(",")
                    End If
                    ExpectOp(")")
                    If Cur.IsWord("OVER") Then Throw New TsqlException(40000, "Window functions are not supported by this server.")
                    Return f
                End If
                Return New ColumnExpr(parts)
        End Select
        Throw Fail()
    End Function

    Private Function ParseCase() As Expr
        ExpectWord("CASE")
        Dim ce As New CaseExpr()
        If Not Cur.IsWord("WHEN") Then ce.Operand = ParseExpr()
        While AcceptWord("WHEN")
            ce.Whens.Add(ParseExpr())
            ExpectWord("THEN")
            ce.Thens.Add(ParseExpr())
        End While
        If ce.Whens.Count = 0 Then Throw Fail()
        If AcceptWord("ELSE") Then ce.ElseExpr = ParseExpr()
        ExpectWord("END")
        Return ce
    End Function

    ' ---------------- DML ----------------
    Private Function ParseInsert() As Statement
        ExpectWord("INSERT")
        AcceptWord("INTO")
        Dim st As New InsertStatement With {.Table = ParseMultiName()}
        If Cur.IsWord("WITH") AndAlso Peek().IsOp("(") Then Advance() : SkipParens()
        If Cur.IsOp("(") AndAlso Not LooksLikeQuery(_p) Then
            Advance()
            st.Columns = New List(Of String)
            Do
                Dim parts = ParseMultiName()
                st.Columns.Add(parts(parts.Count - 1))
            Loop While AcceptOp(",")
            ExpectOp(")")
        End If
        If Cur.IsWord("OUTPUT") Then Throw New TsqlException(40000, "OUTPUT clauses are not supported by this server.")
        If AcceptWord("VALUES") Then
            st.Rows = New List(Of List(Of Expr))
            Do
                ExpectOp("(")
                Dim row As New List(Of Expr)
                Do
                    If Cur.IsWord("DEFAULT") Then
                        Advance() : row.Add(Nothing)
                    Else
                        row.Add(ParseExpr())
                    End If
                Loop While AcceptOp(",")
                ExpectOp(")")
                st.Rows.Add(row)
            Loop While AcceptOp(",")
        ElseIf Cur.IsWord("DEFAULT") Then
            Advance() : ExpectWord("VALUES")
            st.DefaultValues = True
        ElseIf Cur.IsWord("SELECT") OrElse Cur.IsOp("(") Then
            st.Query = ParseQuery()
        ElseIf Cur.IsWord("EXEC") OrElse Cur.IsWord("EXECUTE") Then
            Throw New TsqlException(40000, "INSERT ... EXEC is not supported by this server.")
        Else
            Throw Fail()
        End If
        Return st
    End Function

    Private Function ParseUpdate() As Statement
        ExpectWord("UPDATE")
        If AcceptWord("TOP") Then Throw New TsqlException(40000, "UPDATE TOP is not supported by this server.")
        Dim st As New UpdateStatement With {.Target = ParseMultiName()}
        If Cur.IsWord("WITH") AndAlso Peek().IsOp("(") Then Advance() : SkipParens()
        ExpectWord("SET")
        Do
            If Cur.Kind = TokKind.Variable Then Throw New TsqlException(40000, "Variable assignment in UPDATE is not supported by this server.")
            st.SetColumns.Add(ParseMultiName())
            ' Only a plain = is accepted, so SET c += 1, which SQL Server allows, fails here; a
            ' DEFAULT followed by ; rather than a comma, the end of the text or a reserved word is
            ' parsed as an expression and fails.
            ExpectOp("=")
            st.SetValues.Add(If(Cur.IsWord("DEFAULT") AndAlso (Peek().IsOp(",") OrElse Peek().Kind = TokKind.EOF OrElse IsReservedWord(Peek())), AdvanceNull(), ParseExpr()))
        Loop While AcceptOp(",")
        If AcceptWord("FROM") Then st.From = ParseFromList()
        If AcceptWord("WHERE") Then st.Where = ParseExpr()
        Return st
    End Function

    Private Function AdvanceNull() As Expr
        Advance()
        Return Nothing
    End Function

    Private Function ParseDelete() As Statement
        ExpectWord("DELETE")
        AcceptWord("FROM")
        Dim st As New DeleteStatement With {.Table = ParseMultiName()}
        If Cur.IsWord("WITH") AndAlso Peek().IsOp("(") Then Advance() : SkipParens()
        If AcceptWord("FROM") Then st.From = ParseFromList()
        If AcceptWord("WHERE") Then st.Where = ParseExpr()
        Return st
    End Function

    ' ---------------- DDL ----------------
    Private Function ParseCreate() As Statement
        ExpectWord("CREATE")
        If AcceptWord("TABLE") Then Return ParseCreateTable()
        If Cur.IsWord("DATABASE") Then
            Advance()
            Dim st As New CreateDatabaseStatement With {.Name = ExpectAnyName()}
            ' ON PRIMARY (NAME=..., FILENAME=...) LOG ON (...) COLLATE x WITH ...: accepted, files are SQLite's
            While Cur.Kind <> TokKind.EOF AndAlso Not Cur.IsOp(";") AndAlso Not StartsStatement(Cur)
                If Cur.IsOp("(") Then SkipParens() Else Advance()
            End While
            Return st
        End If
        If AcceptWord("VIEW") Then
            Dim v As New CreateViewStatement With {.Name = ParseMultiName()}
            If Cur.IsOp("(") Then
                Advance()
                v.ColumnNames = New List(Of String)
                Do
                    v.ColumnNames.Add(ExpectAnyName())
                Loop While AcceptOp(",")
                ExpectOp(")")
            End If
            ' WITH options before AS are read past. WITH CHECK OPTION after the query is not
            ' parsed: its WITH is then taken as a common table expression and rejected, unlike in
            ' SQL Server.
            If Cur.IsWord("WITH") Then Advance() : ExpectAnyName()
            ExpectWord("AS")
            Dim startTok = _p
            v.Query = ParseQuery()
            v.Text = TextBetween(startTok, _p)
            Return v
        End If
        Dim unique = AcceptWord("UNIQUE")
        Dim clustered = False
        If AcceptWord("CLUSTERED") Then
            clustered = True
        Else
            AcceptWord("NONCLUSTERED")
        End If
        If AcceptWord("INDEX") Then
            Dim ci As New CreateIndexStatement With {.Name = ExpectAnyName(), .Unique = unique, .Clustered = clustered}
            ExpectWord("ON")
            ci.Table = ParseMultiName()
            ci.Columns = ParseColumnList(True)
            SkipIndexOptions()
            Return ci
        End If
        ' Only tables, databases, views and indexes can be created; CREATE PROCEDURE, FUNCTION,
        ' TRIGGER, SCHEMA and CREATE OR ALTER fail here, though SQL Server accepts them and
        ' ParseDrop accepts dropping procedures and functions.
        Throw Fail()
    End Function

    Private Function StartsStatement(t As Token) As Boolean
        If t.Kind <> TokKind.Ident Then Return False
        Select Case t.Text.ToUpperInvariant()
            Case "SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "ALTER", "DROP", "USE", "SET", "DECLARE", "BEGIN",
                 "COMMIT", "ROLLBACK", "IF", "PRINT", "EXEC", "EXECUTE", "GO", "TRUNCATE", "SAVE", "RETURN"
                Return True
        End Select
        Return False
    End Function

    Private Sub SkipIndexOptions()
        Do
            If Cur.IsWord("WITH") AndAlso Peek().IsOp("(") Then
                Advance() : SkipParens()
            ElseIf Cur.IsWord("ON") OrElse Cur.IsWord("TEXTIMAGE_ON") OrElse Cur.IsWord("FILESTREAM_ON") Then
                Advance()
                ExpectAnyName()
                If Cur.IsOp("(") Then SkipParens()
            ElseIf Cur.IsWord("INCLUDE") Then
                ' Included columns are skipped and not recorded, unlike in SQL Server, which
                ' stores them in the index.
                Advance() : SkipParens()
            ElseIf Cur.IsWord("WHERE") Then
                Throw New TsqlException(40000, "Filtered indexes are not supported by this server.")
            Else
                Exit Do
            End If
        Loop
    End Sub

    Private Function ParseColumnList(allowOrder As Boolean) As List(Of String)
        ExpectOp("(")
        Dim list As New List(Of String)
        Do
            list.Add(ExpectAnyName())
            If allowOrder Then
                ' The sort direction is accepted and discarded, so a DESC index or key column is
                ' recorded like an ASC one.
                If Not AcceptWord("ASC") Then AcceptWord("DESC")
            End If
        Loop While AcceptOp(",")
        ExpectOp(")")
        Return list
    End Function

    Private Function ParseCreateTable() As Statement
        Dim st As New CreateTableStatement With {.Table = ParseMultiName()}
        ExpectOp("(")
        Do
            If Cur.IsOp(")") Then Exit Do
            If Cur.IsWord("CONSTRAINT") OrElse Cur.IsWord("PRIMARY") OrElse Cur.IsWord("UNIQUE") OrElse Cur.IsWord("FOREIGN") OrElse Cur.IsWord("CHECK") Then
                st.Constraints.Add(ParseTableConstraint())
            ElseIf Cur.IsWord("INDEX") Then
                Advance()
                Dim c As New ConstraintDefinition With {.Kind = "INDEX", .Name = ExpectAnyName()}
                If AcceptWord("UNIQUE") Then c.Kind = "UNIQUE INDEX"
                If AcceptWord("CLUSTERED") Then c.Clustered = True Else AcceptWord("NONCLUSTERED")
                c.Columns = ParseColumnList(True)
                st.Constraints.Add(c)
            Else
                st.Columns.Add(ParseColumnDefinition(False))
            End If
        Loop While AcceptOp(",")
        ExpectOp(")")
        SkipIndexOptions()
        Return st
    End Function

    Public Function ParseColumnDefinition(forAlterColumn As Boolean) As ColumnDefinition
        Dim cd As New ColumnDefinition With {.Name = ExpectAnyName()}
        If Cur.IsWord("AS") Then Throw New TsqlException(40000, "Computed columns are not supported by this server.")
        cd.Type = ParseType(False)
        Do
            Dim constraintName As String = Nothing
            If Cur.IsWord("CONSTRAINT") Then
                Advance()
                constraintName = ExpectAnyName()
            End If
            If Cur.IsWord("NULL") Then
                Advance() : cd.Nullable = True
            ElseIf Cur.IsWord("NOT") AndAlso Peek().IsWord("NULL") Then
                Advance() : Advance() : cd.Nullable = False
            ElseIf Cur.IsWord("NOT") AndAlso Peek().IsWord("FOR") Then
                Advance() : Advance() : ExpectAnyName()
            ElseIf Cur.IsWord("COLLATE") Then
                ' The column collation is read but not recorded, while SQL Server keeps a
                ' collation for each column.
                Advance() : ExpectAnyName()
            ElseIf forAlterColumn Then
                Exit Do
            ElseIf Cur.IsWord("IDENTITY") Then
                Advance()
                cd.Identity = True
                If Cur.IsOp("(") Then
                    Advance()
                    cd.Seed = ParseSignedLong()
                    ExpectOp(",")
                    cd.Increment = ParseSignedLong()
                    ExpectOp(")")
                End If
            ElseIf Cur.IsWord("PRIMARY") Then
                Advance() : ExpectWord("KEY")
                cd.PrimaryKey = True
                cd.PrimaryKeyName = constraintName
                If AcceptWord("NONCLUSTERED") Then cd.PrimaryKeyClustered = False Else AcceptWord("CLUSTERED")
                SkipIndexOptions()
            ElseIf Cur.IsWord("UNIQUE") Then
                Advance()
                cd.Unique = True
                cd.UniqueName = constraintName
                If Not AcceptWord("NONCLUSTERED") Then AcceptWord("CLUSTERED")
                SkipIndexOptions()
            ElseIf Cur.IsWord("DEFAULT") Then
                Advance()
                Dim startTok = _p
                cd.DefaultExpr = ParseDefaultValue()
                cd.DefaultText = TextBetween(startTok, _p)
                cd.DefaultName = constraintName
            ElseIf Cur.IsWord("CHECK") Then
                Advance()
                If Cur.IsWord("NOT") Then Advance() : Advance() : Advance()
                Dim startTok = _p
                SkipParens()
                cd.Checks.Add(Tuple.Create(constraintName, TextBetween(startTok, _p)))
            ElseIf Cur.IsWord("FOREIGN") OrElse Cur.IsWord("REFERENCES") Then
                If AcceptWord("FOREIGN") Then ExpectWord("KEY")
                ExpectWord("REFERENCES")
                ' A column-level FOREIGN KEY or REFERENCES clause is parsed and discarded
                ' entirely, so, unlike in SQL Server, no foreign key is recorded for it; only the
                ' table-level form records RefTable and RefColumns.
                ParseMultiName()
                If Cur.IsOp("(") Then ParseColumnList(False)
                SkipReferentialActions()
            ElseIf Cur.IsWord("ROWGUIDCOL") OrElse Cur.IsWord("SPARSE") OrElse Cur.IsWord("PERSISTED") Then
                ' These column properties are accepted but not recorded, whereas SQL Server
                ' applies each of them.
                Advance()
            Else
                If constraintName IsNot Nothing Then Throw Fail()
                Exit Do
            End If
        Loop
        Return cd
    End Function

    Private Function ParseSignedLong() As Long
        Dim neg = AcceptOp("-")
        If Cur.Kind <> TokKind.Number Then Throw Fail()
        Dim v = Long.Parse(Advance().Text, CultureInfo.InvariantCulture)
        Return If(neg, -v, v)
    End Function

    Private Function ParseDefaultValue() As Expr
        Return ParseAdditive()
    End Function

    Private Sub SkipReferentialActions()
        ' ON DELETE and ON UPDATE actions (CASCADE, SET NULL, SET DEFAULT, NO ACTION) are read and
        ' discarded, so a foreign key is recorded without the referential action SQL Server would
        ' apply.
        Do
            If Cur.IsWord("ON") AndAlso (Peek().IsWord("DELETE") OrElse Peek().IsWord("UPDATE")) Then
                Advance() : Advance()
                If AcceptWord("NO") Then
                    ExpectWord("ACTION")
                ElseIf AcceptWord("SET") Then
                    Advance()
                Else
                    AcceptWord("CASCADE")
                End If
            ElseIf Cur.IsWord("NOT") AndAlso Peek().IsWord("FOR") Then
                Advance() : Advance() : Advance()
            Else
                Exit Do
            End If
        Loop
    End Sub

    Private Function ParseTableConstraint() As ConstraintDefinition
        Dim c As New ConstraintDefinition()
        If AcceptWord("CONSTRAINT") Then c.Name = ExpectAnyName()
        If AcceptWord("PRIMARY") Then
            ExpectWord("KEY")
            c.Kind = "PRIMARY KEY"
            If AcceptWord("CLUSTERED") Then c.Clustered = True
            If AcceptWord("NONCLUSTERED") Then c.Clustered = False
            c.Columns = ParseColumnList(True)
            SkipIndexOptions()
        ElseIf AcceptWord("UNIQUE") Then
            c.Kind = "UNIQUE"
            If AcceptWord("CLUSTERED") Then c.Clustered = True
            If AcceptWord("NONCLUSTERED") Then c.Clustered = False
            c.Columns = ParseColumnList(True)
            SkipIndexOptions()
        ElseIf AcceptWord("FOREIGN") Then
            ExpectWord("KEY")
            c.Kind = "FOREIGN KEY"
            c.Columns = ParseColumnList(False)
            ExpectWord("REFERENCES")
            Dim rt = ParseMultiName()
            c.RefTable = rt(rt.Count - 1)
            If Cur.IsOp("(") Then c.RefColumns = ParseColumnList(False)
            SkipReferentialActions()
        ElseIf AcceptWord("CHECK") Then
            c.Kind = "CHECK"
            If Cur.IsWord("NOT") Then Advance() : Advance() : Advance()
            Dim startTok = _p
            SkipParens()
            c.CheckText = TextBetween(startTok, _p)
        ElseIf AcceptWord("DEFAULT") Then
            c.Kind = "DEFAULT"
            Dim startTok = _p
            c.DefaultExpr = ParseDefaultValue()
            c.DefaultText = TextBetween(startTok, _p)
            ExpectWord("FOR")
            c.ForColumn = ExpectAnyName()
            If Cur.IsWord("WITH") AndAlso Peek().IsWord("VALUES") Then Advance() : Advance()
        Else
            Throw Fail()
        End If
        Return c
    End Function

    Private Function ParseAlter() As Statement
        ExpectWord("ALTER")
        If AcceptWord("DATABASE") Then
            Dim ad As New AlterDatabaseStatement With {.Name = ExpectAnyName()}
            ' ALTER DATABASE options are read past up to the next statement and not kept, since
            ' only the name reaches the tree; SQL Server applies them.
            While Cur.Kind <> TokKind.EOF AndAlso Not Cur.IsOp(";") AndAlso Not (StartsStatement(Cur) AndAlso Not Cur.IsWord("SET"))
                If Cur.IsOp("(") Then SkipParens() Else Advance()
            End While
            Return ad
        End If
        ExpectWord("TABLE")
        Dim st As New AlterTableStatement With {.Table = ParseMultiName()}
        ' WITH CHECK or WITH NOCHECK is dropped, so the tree does not record whether SQL Server
        ' would validate existing rows against an added constraint.
        If Cur.IsWord("WITH") AndAlso (Peek().IsWord("CHECK") OrElse Peek().IsWord("NOCHECK")) Then Advance() : Advance()
        If AcceptWord("ADD") Then
            st.Action = "ADD"
            Do
                If Cur.IsWord("CONSTRAINT") OrElse Cur.IsWord("PRIMARY") OrElse Cur.IsWord("UNIQUE") OrElse Cur.IsWord("FOREIGN") OrElse Cur.IsWord("CHECK") OrElse Cur.IsWord("DEFAULT") Then
                    st.AddConstraints.Add(ParseTableConstraint())
                Else
                    st.AddColumns.Add(ParseColumnDefinition(False))
                End If
            Loop While AcceptOp(",")
        ElseIf Cur.IsWord("ALTER") AndAlso Peek().IsWord("COLUMN") Then
            Advance() : Advance()
            st.Action = "ALTER COLUMN"
            st.AlterColumn = ParseColumnDefinition(True)
        ElseIf AcceptWord("DROP") Then
            If AcceptWord("COLUMN") Then
                st.Action = "DROP COLUMN"
            Else
                AcceptWord("CONSTRAINT")
                st.Action = "DROP CONSTRAINT"
            End If
            If Cur.IsWord("IF") AndAlso Peek().IsWord("EXISTS") Then Advance() : Advance() : st.IfExists = True
            Do
                st.DropNames.Add(ExpectAnyName())
            Loop While AcceptOp(",")
        ElseIf Cur.IsWord("CHECK") OrElse Cur.IsWord("NOCHECK") Then
            Advance() : ExpectWord("CONSTRAINT")
            ' CHECK CONSTRAINT and NOCHECK CONSTRAINT are both recorded as NOCHECK, whereas in SQL
            ' Server CHECK CONSTRAINT re-enables the named constraints.
            st.Action = "NOCHECK"
            Do
                st.DropNames.Add(ExpectAnyName())
            Loop While AcceptOp(",")
        Else
            Throw Fail()
        End If
        Return st
    End Function

    Private Function ParseDrop() As Statement
        ExpectWord("DROP")
        Dim st As New DropStatement()
        st.Kind = ExpectAnyName().ToUpperInvariant()
        If st.Kind = "PROC" Then st.Kind = "PROCEDURE"
        ' DROP TRIGGER, DROP SCHEMA, DROP USER and other object kinds that SQL Server accepts fail
        ' here.
        If Not {"TABLE", "VIEW", "INDEX", "DATABASE", "PROCEDURE", "FUNCTION"}.Contains(st.Kind) Then Throw Fail()
        If Cur.IsWord("IF") AndAlso Peek().IsWord("EXISTS") Then Advance() : Advance() : st.IfExists = True
        Do
            st.Names.Add(ParseMultiName())
            If st.Kind = "INDEX" AndAlso AcceptWord("ON") Then
                st.IndexTables.Add(ParseMultiName())
            Else
                st.IndexTables.Add(Nothing)
            End If
        Loop While AcceptOp(",")
        Return st
    End Function
End Class
