' Stand-in for Microsoft SQL Server: the T-SQL tokenizer (identifiers, [bracketed] and "quoted" names,
' @variables, @@globals, numbers, 'strings', N'strings', 0x binary, operators; comments skipped).
Imports System.Text

Public Enum TokKind
    Ident
    QuotedIdent
    Variable
    GlobalVar
    Number
    Str
    NStr
    Binary
    Op
    EOF
End Enum

Public Class Token
    Public Kind As TokKind
    Public Text As String
    Public Line As Integer
    Public Pos As Integer

    Public Sub New(kind As TokKind, text As String, line As Integer, pos As Integer)
        Me.Kind = kind
        Me.Text = text
        Me.Line = line
        Me.Pos = pos
    End Sub

    ''' <summary>True for an unquoted word equal (case-insensitively) to the keyword.</summary>
    Public Function IsWord(word As String) As Boolean
        Return Kind = TokKind.Ident AndAlso String.Equals(Text, word, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Function IsOp(op As String) As Boolean
        Return Kind = TokKind.Op AndAlso Text = op
    End Function

    Public ReadOnly Property IsName As Boolean
        Get
            Return Kind = TokKind.Ident OrElse Kind = TokKind.QuotedIdent
        End Get
    End Property

    Public Overrides Function ToString() As String
        Select Case Kind
            Case TokKind.Str : Return "'" & Text.Replace("'", "''") & "'"
            Case TokKind.NStr : Return "N'" & Text.Replace("'", "''") & "'"
            Case TokKind.QuotedIdent : Return Text
            Case Else : Return Text
        End Select
    End Function
End Class

Public Class TsqlException
    Inherits Exception
    Public Number As Integer
    Public State As Byte = 1
    Public [Class] As Byte = 16
    Public LineNo As Integer = 1
    ''' <summary>True when the rest of the batch still runs after this error (statement-level errors).</summary>
    Public StatementLevel As Boolean

    Public Sub New(number As Integer, message As String, Optional cls As Byte = 16, Optional statementLevel As Boolean = False)
        MyBase.New(message)
        Me.Number = number
        Me.Class = cls
        Me.StatementLevel = statementLevel
    End Sub

    Public Shared Function Syntax(near As String) As TsqlException
        Return New TsqlException(102, "Incorrect syntax near '" & near & "'.", 15)
    End Function
End Class

Public Module TsqlLexer

    Public Function Tokenize(sql As String) As List(Of Token)
        Dim list As New List(Of Token)
        Dim i As Integer = 0
        Dim line As Integer = 1
        Dim n As Integer = sql.Length
        While i < n
            Dim c As Char = sql(i)
            If c = ControlChars.Lf Then line += 1 : i += 1 : Continue While
            If Char.IsWhiteSpace(c) Then i += 1 : Continue While
            ' comments
            If c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> ControlChars.Lf
                    i += 1
                End While
                Continue While
            End If
            ' An unclosed block comment here silently swallows the rest of the text, whereas SQL
            ' Server stops with a missing end comment mark error.
            If c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim depth As Integer = 0
                Do
                    If i + 1 < n AndAlso sql(i) = "/"c AndAlso sql(i + 1) = "*"c Then
                        depth += 1 : i += 2
                    ElseIf i + 1 < n AndAlso sql(i) = "*"c AndAlso sql(i + 1) = "/"c Then
                        depth -= 1 : i += 2
                    Else
                        If i < n AndAlso sql(i) = ControlChars.Lf Then line += 1
                        i += 1
                    End If
                Loop While depth > 0 AndAlso i < n
                Continue While
            End If
            Dim start As Integer = i
            ' N'unicode string'
            If (c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c Then
                i += 1
                Dim s = ReadQuoted(sql, i, "'"c, "'"c, line)
                list.Add(New Token(TokKind.NStr, s, line, start))
                Continue While
            End If
            If c = "'"c Then
                Dim s = ReadQuoted(sql, i, "'"c, "'"c, line)
                list.Add(New Token(TokKind.Str, s, line, start))
                Continue While
            End If
            If c = "["c Then
                Dim s = ReadQuoted(sql, i, "["c, "]"c, line)
                list.Add(New Token(TokKind.QuotedIdent, s, line, start))
                Continue While
            End If
            ' Double-quoted text is always an identifier here, whatever SET QUOTED_IDENTIFIER
            ' says; SQL Server reads it as a string literal when that option is OFF.
            If c = """"c Then
                Dim s = ReadQuoted(sql, i, """"c, """"c, line)
                list.Add(New Token(TokKind.QuotedIdent, s, line, start))
                Continue While
            End If
            If c = "0"c AndAlso i + 1 < n AndAlso (sql(i + 1) = "x"c OrElse sql(i + 1) = "X"c) Then
                i += 2
                While i < n AndAlso Uri.IsHexDigit(sql(i))
                    i += 1
                End While
                list.Add(New Token(TokKind.Binary, sql.Substring(start + 2, i - start - 2), line, start))
                Continue While
            End If
            If Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) OrElse (c = "$"c AndAlso i + 1 < n AndAlso (Char.IsDigit(sql(i + 1)) OrElse sql(i + 1) = "."c)) Then
                ' The dollar sign is dropped, so $12.50 lexes as the plain number 12.50, while SQL
                ' Server types such a literal as money.
                If c = "$"c Then i += 1
                Dim numStart As Integer = i
                While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c)
                    i += 1
                End While
                If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) AndAlso i + 1 < n AndAlso (Char.IsDigit(sql(i + 1)) OrElse ((sql(i + 1) = "+"c OrElse sql(i + 1) = "-"c) AndAlso i + 2 < n AndAlso Char.IsDigit(sql(i + 2)))) Then
                    i += 2
                    While i < n AndAlso Char.IsDigit(sql(i))
                        i += 1
                    End While
                End If
                list.Add(New Token(TokKind.Number, sql.Substring(numStart, i - numStart), line, start))
                Continue While
            End If
            If c = "@"c Then
                Dim kind = TokKind.Variable
                i += 1
                If i < n AndAlso sql(i) = "@"c Then kind = TokKind.GlobalVar : i += 1
                While i < n AndAlso IsIdentChar(sql(i))
                    i += 1
                End While
                list.Add(New Token(kind, sql.Substring(start, i - start), line, start))
                Continue While
            End If
            If IsIdentStart(c) Then
                While i < n AndAlso IsIdentChar(sql(i))
                    i += 1
                End While
                list.Add(New Token(TokKind.Ident, sql.Substring(start, i - start), line, start))
                Continue While
            End If
            ' operators
            Dim two As String = If(i + 1 < n, sql.Substring(i, 2), "")
            Select Case two
                ' SQL Server also has the compound operators %=, &=, ^= and |=, which this stub
                ' splits into two single-character operators.
                Case "<>", "!=", "<=", ">=", "!<", "!>", "+=", "-=", "*=", "/=", "::"
                    list.Add(New Token(TokKind.Op, two, line, start))
                    i += 2
                    Continue While
            End Select
            list.Add(New Token(TokKind.Op, c.ToString(), line, start))
            i += 1
        End While
        list.Add(New Token(TokKind.EOF, "", line, n))
        Return list
    End Function

    Private Function IsIdentStart(c As Char) As Boolean
        Return Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c
    End Function

    Private Function IsIdentChar(c As Char) As Boolean
        Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "$"c OrElse c = "@"c
    End Function

    Private Function ReadQuoted(sql As String, ByRef i As Integer, open As Char, close As Char, ByRef line As Integer) As String
        Dim sb As New StringBuilder()
        i += 1 ' skip the opening quote
        While i < sql.Length
            Dim c = sql(i)
            If c = close Then
                If i + 1 < sql.Length AndAlso sql(i + 1) = close Then
                    sb.Append(close)
                    i += 2
                    Continue While
                End If
                i += 1
                Return sb.ToString()
            End If
            If c = ControlChars.Lf Then line += 1
            sb.Append(c)
            i += 1
        End While
        If open = "'"c Then
            Throw New TsqlException(105, "Unclosed quotation mark after the character string '" & sb.ToString() & "'.", 15)
        End If
        Throw New TsqlException(1038, "An object or column name is missing or empty.", 15)
    End Function

    ''' <summary>Splits script text into batches at lines holding only GO (as sqlcmd does).</summary>
    Public Function SplitBatches(script As String) As List(Of String)
        Dim batches As New List(Of String)
        Dim sb As New StringBuilder()
        For Each rawLine In script.Replace(vbCrLf, vbLf).Split(ControlChars.Lf)
            Dim t = rawLine.Trim()
            ' A count after GO, as in GO 5, is ignored here and the batch is kept once, whereas
            ' sqlcmd runs the batch that many times.
            If t.Equals("GO", StringComparison.OrdinalIgnoreCase) OrElse t.StartsWith("GO ", StringComparison.OrdinalIgnoreCase) OrElse t.StartsWith("GO--", StringComparison.OrdinalIgnoreCase) Then
                If sb.ToString().Trim().Length > 0 Then batches.Add(sb.ToString())
                sb.Clear()
            Else
                sb.Append(rawLine).Append(vbLf)
            End If
        Next
        If sb.ToString().Trim().Length > 0 Then batches.Add(sb.ToString())
        Return batches
    End Function
End Module
