' Stand-in for Microsoft SQL Server: the functions, collation and LIKE that each SQLite connection gets
' so that T-SQL semantics hold: case- and trailing-space-insensitive comparison (collation TSQL), LIKE
' with [...] classes, conversions on store and CAST/CONVERT, date parts, string functions, OBJECT_ID.
Imports System.Collections.Concurrent
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

''' <summary>
''' Gives each SQLite connection, through Register, the TSQL collation, a LIKE override and tsql_*
''' functions that mimic SQL Server; conversions go through TsqlType, errors are raised with Fail,
''' and the catalog functions read the session passed to Register.
''' </summary>
Public Module SqlFunctions

    Private ReadOnly TypeCache As New ConcurrentDictionary(Of String, TsqlType)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly LikeCache As New ConcurrentDictionary(Of String, Regex)()

    ''' <summary>Raises a SQL Server error from inside a SQLite function (mapped back by the session).</summary>
    Public Function Fail(number As Integer, message As String) As Exception
        Return New InvalidOperationException("TSQLERR:" & number & ":" & message)
    End Function

    Private Function TypeOfSql(typeSql As String) As TsqlType
        Return TypeCache.GetOrAdd(typeSql, Function(s)
                                               Dim p As New TsqlParser(s)
                                               Return p.ParseType(True)
                                           End Function)
    End Function

    Private Function IsNull(v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function

    Private Function Str(v As Object) As String
        If IsNull(v) Then Return Nothing
        Return TsqlType.ValueToString(v)
    End Function

    ' ================= collation =================
    Public Function CompareTsql(a As String, b As String) As Integer
        Dim x = If(a, "").TrimEnd(" "c)
        Dim y = If(b, "").TrimEnd(" "c)
        If String.Equals(x, y, StringComparison.OrdinalIgnoreCase) Then Return 0
        Dim c = String.Compare(x, y, CultureInfo.InvariantCulture, CompareOptions.IgnoreCase Or CompareOptions.IgnoreKanaType Or CompareOptions.IgnoreWidth)
        If c = 0 Then c = String.CompareOrdinal(x.ToUpperInvariant(), y.ToUpperInvariant())
        Return c
    End Function

    ' ================= LIKE =================
    Public Function LikeRegex(pattern As String, escape As Char?, anchored As Boolean) As Regex
        Dim key = If(anchored, "A", "U") & If(escape.HasValue, escape.Value, ChrW(0)) & pattern
        Return LikeCache.GetOrAdd(key, Function(k)
                                           Dim sb As New StringBuilder(If(anchored, "^", ""))
                                           Dim i = 0
                                           While i < pattern.Length
                                               Dim c = pattern(i)
                                               If escape.HasValue AndAlso c = escape.Value AndAlso i + 1 < pattern.Length Then
                                                   sb.Append(Regex.Escape(pattern(i + 1).ToString()))
                                                   i += 2
                                                   Continue While
                                               End If
                                               Select Case c
                                                   Case "%"c : sb.Append(".*")
                                                   Case "_"c : sb.Append(".")
                                                   Case "["c
                                                       Dim close = pattern.IndexOf("]"c, i + 1)
                                                       If close = i + 1 Then close = pattern.IndexOf("]"c, i + 2)
                                                       If close < 0 Then
                                                           sb.Append("\[")
                                                       Else
                                                           Dim body = pattern.Substring(i + 1, close - i - 1)
                                                           Dim neg = body.StartsWith("^") AndAlso body.Length > 1
                                                           If neg Then body = body.Substring(1)
                                                           Dim cls As New StringBuilder(If(neg, "[^", "["))
                                                           For j = 0 To body.Length - 1
                                                               Dim ch = body(j)
                                                               If ch = "-"c AndAlso j > 0 AndAlso j < body.Length - 1 Then
                                                                   cls.Append("-"c)
                                                               ElseIf ch = "\"c OrElse ch = "]"c OrElse ch = "["c OrElse ch = "^"c OrElse ch = "-"c Then
                                                                   cls.Append("\"c).Append(ch)
                                                               Else
                                                                   cls.Append(ch)
                                                               End If
                                                           Next
                                                           cls.Append("]"c)
                                                           sb.Append(cls.ToString())
                                                           i = close
                                                       End If
                                                   Case Else
                                                       sb.Append(Regex.Escape(c.ToString()))
                                               End Select
                                               i += 1
                                           End While
                                           If anchored Then sb.Append("$")
                                           Return New Regex(sb.ToString(), RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.CultureInvariant)
                                       End Function)
    End Function

    Private Function LikeMatch(pattern As Object, value As Object, escape As Object) As Object
        If IsNull(pattern) OrElse IsNull(value) Then Return Nothing
        Dim esc As Char? = Nothing
        If Not IsNull(escape) Then
            Dim e = Str(escape)
            If e.Length <> 1 Then Throw Fail(506, "The invalid escape character """ & e & """ was specified in a LIKE predicate.")
            esc = e(0)
        End If
        Dim rx = LikeRegex(Str(pattern), esc, True)
        Dim s = Str(value)
        If rx.IsMatch(s) Then Return 1L
        ' trailing blanks of non-Unicode values are not significant
        Dim t = s.TrimEnd(" "c)
        Return If(t.Length <> s.Length AndAlso rx.IsMatch(t), 1L, 0L)
    End Function

    ' ================= registration =================
    Public Sub Register(cn As SqliteConnection, s As Session)
        cn.CreateCollation("TSQL", AddressOf CompareTsql)
        cn.CreateFunction(Of Object, Object, Object)("like", Function(p, v) LikeMatch(p, v, Nothing), True)
        cn.CreateFunction(Of Object, Object, Object, Object)("like", Function(p, v, e) LikeMatch(p, v, e), True)
        cn.CreateFunction(Of Object, String, String, Object)("tsql_store", AddressOf Store, True)
        cn.CreateFunction(Of Object, Object)("tsql_dt", AddressOf ToDateStorage, True)
        cn.CreateFunction(Of Object, String, String, Object, Object)("tsql_cast", Function(v, t, src, style) CastValue(v, t, src, style, False), True)
        cn.CreateFunction(Of Object, String, String, Object, Object)("tsql_trycast", Function(v, t, src, style) CastValue(v, t, src, style, True), True)
        cn.CreateFunction(Of Object, Object)("tsql_upper", Function(v) If(IsNull(v), Nothing, CType(Str(v).ToUpperInvariant(), Object)), True)
        cn.CreateFunction(Of Object, Object)("tsql_lower", Function(v) If(IsNull(v), Nothing, CType(Str(v).ToLowerInvariant(), Object)), True)
        cn.CreateFunction(Of Object, Object)("tsql_ltrim", Function(v) If(IsNull(v), Nothing, CType(Str(v).TrimStart(" "c), Object)), True)
        cn.CreateFunction(Of Object, Object)("tsql_rtrim", Function(v) If(IsNull(v), Nothing, CType(Str(v).TrimEnd(" "c), Object)), True)
        cn.CreateFunction(Of Object, Object)("tsql_trim", Function(v) If(IsNull(v), Nothing, CType(Str(v).Trim(" "c), Object)), True)
        cn.CreateFunction(Of Object, Object)("tsql_reverse", Function(v) If(IsNull(v), Nothing, CType(New String(Str(v).Reverse().ToArray()), Object)), True)
        cn.CreateFunction(Of Object, Object, Object, Object)("tsql_substring", AddressOf Substring, True)
        cn.CreateFunction(Of Object, Object, Object)("tsql_left", Function(v, n) LeftRight(v, n, True), True)
        cn.CreateFunction(Of Object, Object, Object)("tsql_right", Function(v, n) LeftRight(v, n, False), True)
        cn.CreateFunction(Of Object, Object, Object, Object)("tsql_replace", AddressOf Replace, True)
        cn.CreateFunction(Of Object)("tsql_charindex", New Func(Of Object(), Object)(AddressOf CharIndex), True)
        cn.CreateFunction(Of Object, Object, Object)("tsql_patindex", AddressOf PatIndex, True)
        cn.CreateFunction(Of Object, Object, Object)("tsql_replicate", AddressOf Replicate, True)
        cn.CreateFunction(Of Object, Object, Object, Object, Object)("tsql_stuff", AddressOf Stuff, True)
        cn.CreateFunction(Of Object)("tsql_str", New Func(Of Object(), Object)(AddressOf StrFunction), True)
        cn.CreateFunction(Of String, Object, Object)("tsql_datepart", Function(p, d) If(IsNull(d), Nothing, CType(DatePart(p, TsqlType.ToDate(d)), Object)), True)
        cn.CreateFunction(Of String, Object, Object)("tsql_datename", AddressOf DateName, True)
        cn.CreateFunction(Of String, Object, Object, Object)("tsql_dateadd", AddressOf DateAdd, True)
        cn.CreateFunction(Of String, Object, Object, Object)("tsql_datediff", AddressOf DateDiff, True)
        cn.CreateFunction(Of Object, Object)("tsql_eomonth", Function(d) If(IsNull(d), Nothing, CType(EndOfMonth(TsqlType.ToDate(d)), Object)), True)
        cn.CreateFunction(Of Object, Object)("tsql_isdate", Function(d) If(IsNull(d), 0L, If(TsqlType.TryParseDate(Str(d), Nothing), 1L, 0L)), True)
        cn.CreateFunction(Of Object, Object, Object)("tsql_round", AddressOf RoundValue, True)
        cn.CreateFunction(Of Object, Object)("tsql_ceiling", Function(v) CeilFloor(v, True), True)
        cn.CreateFunction(Of Object, Object)("tsql_floor", Function(v) CeilFloor(v, False), True)
        cn.CreateFunction(Of Object)("tsql_math", New Func(Of Object(), Object)(AddressOf MathFunction), False)
        cn.CreateFunction(Of Object, Object)("tsql_isnumeric", AddressOf IsNumeric, True)
        cn.CreateFunction(Of Object)("tsql_newid", Function() Guid.NewGuid().ToString().ToUpperInvariant(), False)
        ' catalog functions: they read the session's current catalog
        cn.CreateFunction(Of Object)("tsql_object_id", New Func(Of Object(), Object)(Function(a) ObjectId(s, a)), False)
        cn.CreateFunction(Of Object, Object)("tsql_object_name", Function(id) ObjectName(s, id), False)
        cn.CreateFunction(Of Object, Object, Object)("tsql_col_length", Function(t, c) ColLength(s, t, c), False)
        cn.CreateFunction(Of Object, Object)("tsql_ident_current", Function(t) IdentCurrent(s, t), False)
        cn.CreateFunction(Of Object, Object)("tsql_db_name", Function(id) DbName(s, id), False)
        cn.CreateFunction(Of Object, Object)("tsql_db_id", Function(n) DbId(s, n), False)
        cn.CreateFunction(Of Object, Object)("tsql_serverproperty", Function(p) ServerProperty(s, p), False)
    End Sub

    ' ================= conversions =================
    ''' <summary>A value written into a column: converted to its type, checked against its length.</summary>
    Private Function Store(v As Object, typeSql As String, column As String) As Object
        If IsNull(v) Then Return Nothing
        Dim t = TypeOfSql(typeSql)
        Try
            If t.IsString Then
                Dim s = Str(v)
                If t.Length > 0 AndAlso s.Length > t.Length Then
                    If s.Substring(t.Length).Trim(" "c).Length = 0 Then
                        s = s.Substring(0, t.Length)
                    Else
                        Throw Fail(8152, "String or binary data would be truncated.")
                    End If
                End If
                Return s
            End If
            If t.IsBinary Then
                Dim b = CType(t.ToClrValue(v), Byte())
                If t.Length > 0 AndAlso b.Length > t.Length Then Throw Fail(8152, "String or binary data would be truncated.")
                Return b
            End If
            If t.IsInteger Then
                If TypeOf v Is String AndAlso CStr(v).Trim().Length = 0 Then Return 0L
                Dim l = CLng(t.ToStorage(v))
                CheckRange(t, l)
                If t.Name = "bit" Then Return If(l <> 0, 1L, 0L)
                Return l
            End If
            If t.IsExactDecimal Then
                Dim d = CDec(t.ToClrValue(v))
                ' Exact decimals are kept as a double, so digits beyond double precision are lost,
                ' unlike SQL Server's exact decimal and numeric storage.
                Return CDbl(d)
            End If
            If t.IsDateTime AndAlso TypeOf v Is String AndAlso CStr(v).Trim().Length = 0 Then Return TsqlType.FormatDate(New Date(1900, 1, 1))
            Return t.ToStorage(v)
        Catch ex As TsqlException
            Throw Fail(ex.Number, ex.Message)
        Catch ex As OverflowException
            Throw Fail(8115, "Arithmetic overflow error converting expression to data type " & t.Name & ".")
        Catch ex As FormatException
            Throw Fail(245, "Conversion failed when converting the value '" & Str(v) & "' to data type " & t.Name & ".")
        End Try
    End Function

    Private Sub CheckRange(t As TsqlType, l As Long)
        Dim lo As Long, hi As Long
        Select Case t.Name
            Case "tinyint" : lo = 0 : hi = 255
            Case "smallint" : lo = Short.MinValue : hi = Short.MaxValue
            Case "int" : lo = Integer.MinValue : hi = Integer.MaxValue
            Case Else : Return
        End Select
        If l < lo OrElse l > hi Then
            If t.Name = "int" Then Throw Fail(8115, "Arithmetic overflow error converting expression to data type int.")
            Throw Fail(220, "Arithmetic overflow error for data type " & t.Name & ", value = " & l & ".")
        End If
    End Sub

    Private Function ToDateStorage(v As Object) As Object
        If IsNull(v) Then Return Nothing
        Try
            Return TsqlType.FormatDate(TsqlType.ToDate(v))
        Catch ex As TsqlException
            Throw Fail(ex.Number, ex.Message)
        End Try
    End Function

    Private Function DateStyle(style As Integer) As String
        Select Case style
            Case 1 : Return "MM/dd/yy"
            Case 101 : Return "MM/dd/yyyy"
            Case 2 : Return "yy.MM.dd"
            Case 102 : Return "yyyy.MM.dd"
            Case 3 : Return "dd/MM/yy"
            Case 103 : Return "dd/MM/yyyy"
            Case 4 : Return "dd.MM.yy"
            Case 104 : Return "dd.MM.yyyy"
            Case 5 : Return "dd-MM-yy"
            Case 105 : Return "dd-MM-yyyy"
            Case 6 : Return "dd MMM yy"
            Case 106 : Return "dd MMM yyyy"
            Case 7 : Return "MMM dd, yy"
            Case 107 : Return "MMM dd, yyyy"
            Case 8, 108, 24 : Return "HH:mm:ss"
            Case 10 : Return "MM-dd-yy"
            Case 110 : Return "MM-dd-yyyy"
            Case 11 : Return "yy/MM/dd"
            Case 111 : Return "yyyy/MM/dd"
            Case 12 : Return "yyMMdd"
            Case 112 : Return "yyyyMMdd"
            Case 20, 120 : Return "yyyy-MM-dd HH:mm:ss"
            Case 21, 121, 25 : Return "yyyy-MM-dd HH:mm:ss.fff"
            Case 23 : Return "yyyy-MM-dd"
            Case 126 : Return "yyyy-MM-ddTHH:mm:ss.FFF"
            Case 127 : Return "yyyy-MM-ddTHH:mm:ss.FFFZ"
        End Select
        Return Nothing
    End Function

    Private Function DefaultDateText(d As Date) As String
        ' SQL Server's style 0: "Jan  1 2020 12:00AM"
        Dim h = d.Hour Mod 12
        If h = 0 Then h = 12
        Return d.ToString("MMM", CultureInfo.InvariantCulture) & " " & d.Day.ToString().PadLeft(2) & " " & d.Year & " " &
            h.ToString().PadLeft(2) & ":" & d.ToString("mm", CultureInfo.InvariantCulture) & If(d.Hour < 12, "AM", "PM")
    End Function

    Private Function CastValue(v As Object, typeSql As String, src As String, style As Object, isTry As Boolean) As Object
        If IsNull(v) Then Return Nothing
        Dim t = TypeOfSql(typeSql)
        Dim st As Integer = If(IsNull(style), 0, Convert.ToInt32(style, CultureInfo.InvariantCulture))
        Try
            Dim srcType = If(String.IsNullOrEmpty(src), Nothing, TypeOfSql(src))
            If t.IsString Then
                Dim s As String
                If srcType IsNot Nothing AndAlso srcType.IsDateTime Then
                    Dim d = TsqlType.ToDate(v)
                    Dim fmt = DateStyle(st)
                    If srcType.Name = "date" AndAlso st = 0 Then
                        s = d.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
                    ElseIf srcType.Name = "datetime2" AndAlso st = 0 Then
                        s = d.ToString("yyyy-MM-dd HH:mm:ss.fffffff", CultureInfo.InvariantCulture)
                    ElseIf fmt Is Nothing Then
                        s = DefaultDateText(d)
                    Else
                        s = d.ToString(fmt, CultureInfo.InvariantCulture)
                    End If
                ElseIf srcType IsNot Nothing AndAlso (srcType.Name = "money" OrElse srcType.Name = "smallmoney") Then
                    Dim m = Convert.ToDecimal(v, CultureInfo.InvariantCulture)
                    s = If(st = 1, m.ToString("#,0.00", CultureInfo.InvariantCulture), If(st = 2, m.ToString("0.0000", CultureInfo.InvariantCulture), m.ToString("0.00", CultureInfo.InvariantCulture)))
                ElseIf srcType IsNot Nothing AndAlso (srcType.Name = "decimal" OrElse srcType.Name = "numeric") Then
                    s = Math.Round(Convert.ToDecimal(v, CultureInfo.InvariantCulture), srcType.Scale).ToString("F" & srcType.Scale, CultureInfo.InvariantCulture)
                ElseIf srcType IsNot Nothing AndAlso (srcType.Name = "float" OrElse srcType.Name = "real") Then
                    ' Styles other than 0 give round-trip digits, whereas SQL Server's styles 1
                    ' and 2 always give 8 and 16 digits in scientific notation.
                    s = Convert.ToDouble(v, CultureInfo.InvariantCulture).ToString(If(st = 0, "G6", "R"), CultureInfo.InvariantCulture)
                ElseIf srcType IsNot Nothing AndAlso srcType.Name = "uniqueidentifier" Then
                    s = Str(v).ToUpperInvariant()
                Else
                    s = Str(v)
                End If
                If t.Length > 0 AndAlso s.Length > t.Length Then s = s.Substring(0, t.Length)
                Return s
            End If
            If t.IsDateTime Then
                If TypeOf v Is String Then
                    Dim fmt = DateStyle(st)
                    Dim d As Date
                    If fmt IsNot Nothing AndAlso DateTime.TryParseExact(CStr(v).Trim(), {fmt, fmt & " HH:mm:ss", fmt & " HH:mm:ss.FFFFFFF", fmt & " HH:mm"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
                        Return t.ToStorage(d)
                    End If
                    If CStr(v).Trim().Length = 0 Then Return t.ToStorage(New Date(1900, 1, 1))
                End If
                Return t.ToStorage(v)
            End If
            If t.IsInteger Then
                If TypeOf v Is String AndAlso CStr(v).Trim().Length = 0 Then Return 0L
                If TypeOf v Is String AndAlso CStr(v).Contains("."c) Then
                    Throw Fail(245, "Conversion failed when converting the varchar value '" & CStr(v) & "' to data type " & t.Name & ".")
                End If
                Dim l = CLng(t.ToStorage(v))
                CheckRange(t, l)
                Return If(t.Name = "bit", If(l <> 0, 1L, 0L), l)
            End If
            If t.IsExactDecimal Then Return CDbl(CDec(t.ToClrValue(v)))
            Return t.ToStorage(v)
        Catch ex As Exception When isTry
            Return Nothing
        Catch ex As TsqlException
            Throw Fail(ex.Number, ex.Message)
        Catch ex As OverflowException
            Throw Fail(8115, "Arithmetic overflow error converting expression to data type " & t.Name & ".")
        Catch ex As FormatException
            Throw Fail(245, "Conversion failed when converting the value '" & Str(v) & "' to data type " & t.Name & ".")
        End Try
    End Function

    ' ================= strings =================
    Private Function Substring(v As Object, start As Object, length As Object) As Object
        If IsNull(v) OrElse IsNull(start) OrElse IsNull(length) Then Return Nothing
        Dim s = Str(v)
        Dim st = Convert.ToInt64(start)
        Dim len = Convert.ToInt64(length)
        If len < 0 Then Throw Fail(537, "Invalid length parameter passed to the LEFT or SUBSTRING function.")
        Dim first = Math.Max(st, 1)
        Dim last = Math.Min(st + len - 1, s.Length)
        If last < first Then Return ""
        Return s.Substring(CInt(first - 1), CInt(last - first + 1))
    End Function

    Private Function LeftRight(v As Object, n As Object, isLeft As Boolean) As Object
        If IsNull(v) OrElse IsNull(n) Then Return Nothing
        Dim s = Str(v)
        Dim k = Convert.ToInt64(n)
        If k < 0 Then Throw Fail(536, "Invalid length parameter passed to the " & If(isLeft, "left", "right") & " function.")
        If k >= s.Length Then Return s
        Return If(isLeft, s.Substring(0, CInt(k)), s.Substring(s.Length - CInt(k)))
    End Function

    Private Function Replace(v As Object, find As Object, repl As Object) As Object
        If IsNull(v) OrElse IsNull(find) OrElse IsNull(repl) Then Return Nothing
        Dim f = Str(find)
        If f.Length = 0 Then Return Str(v)
        Return Str(v).Replace(f, Str(repl), StringComparison.OrdinalIgnoreCase)
    End Function

    Private Function CharIndex(a As Object()) As Object
        If a.Length < 2 OrElse IsNull(a(0)) OrElse IsNull(a(1)) Then Return Nothing
        Dim find = Str(a(0))
        Dim s = Str(a(1))
        Dim start = If(a.Length > 2 AndAlso Not IsNull(a(2)), Math.Max(1, Convert.ToInt32(a(2))), 1)
        If find.Length = 0 OrElse start > s.Length Then Return 0L
        Return CLng(s.IndexOf(find, start - 1, StringComparison.OrdinalIgnoreCase) + 1)
    End Function

    Private Function PatIndex(pattern As Object, v As Object) As Object
        If IsNull(pattern) OrElse IsNull(v) Then Return Nothing
        Dim p = Str(pattern)
        If p.StartsWith("%") Then p = p.Substring(1)
        Dim tail = p.EndsWith("%")
        If tail Then p = p.Substring(0, p.Length - 1)
        ' The pattern is not anchored at the start, so without a leading % a match later in the
        ' string still counts, unlike SQL Server, which then requires the match at position 1; for
        ' pattern ab% and value xab this returns 2 where SQL Server returns 0.
        Dim rx = LikeRegex(p, Nothing, False)
        Dim s = Str(v)
        For Each m As Match In rx.Matches(s)
            If Not tail AndAlso m.Index + m.Length <> s.Length Then Continue For
            Return CLng(m.Index + 1)
        Next
        Return 0L
    End Function

    Private Function Replicate(v As Object, n As Object) As Object
        If IsNull(v) OrElse IsNull(n) Then Return Nothing
        Dim k = Convert.ToInt32(n)
        If k < 0 Then Return Nothing
        Return String.Concat(Enumerable.Repeat(Str(v), k))
    End Function

    Private Function Stuff(v As Object, start As Object, length As Object, ins As Object) As Object
        If IsNull(v) OrElse IsNull(start) OrElse IsNull(length) Then Return Nothing
        Dim s = Str(v)
        Dim st = Convert.ToInt32(start)
        Dim len = Convert.ToInt32(length)
        If st < 1 OrElse st > s.Length OrElse len < 0 Then Return Nothing
        Dim rest = If(st - 1 + len >= s.Length, "", s.Substring(st - 1 + len))
        Return s.Substring(0, st - 1) & If(Str(ins), "") & rest
    End Function

    Private Function StrFunction(a As Object()) As Object
        If a.Length = 0 OrElse IsNull(a(0)) Then Return Nothing
        Dim len = If(a.Length > 1, Convert.ToInt32(a(1)), 10)
        Dim dec = If(a.Length > 2, Convert.ToInt32(a(2)), 0)
        Dim s = Math.Round(Convert.ToDouble(a(0)), dec, MidpointRounding.AwayFromZero).ToString("F" & dec, CultureInfo.InvariantCulture)
        If s.Length > len Then Return New String("*"c, len)
        Return s.PadLeft(len)
    End Function

    ' ================= dates =================
    Private Function NormPart(p As String) As String
        Select Case p.ToLowerInvariant()
            Case "year", "yy", "yyyy" : Return "year"
            Case "quarter", "qq", "q" : Return "quarter"
            Case "month", "mm", "m" : Return "month"
            Case "dayofyear", "dy", "y" : Return "dayofyear"
            Case "day", "dd", "d" : Return "day"
            Case "week", "wk", "ww" : Return "week"
            Case "weekday", "dw", "w" : Return "weekday"
            Case "hour", "hh" : Return "hour"
            Case "minute", "mi", "n" : Return "minute"
            Case "second", "ss", "s" : Return "second"
            Case "millisecond", "ms" : Return "millisecond"
            Case "microsecond", "mcs" : Return "microsecond"
            Case "nanosecond", "ns" : Return "nanosecond"
        End Select
        ' Parts SQL Server also accepts, such as iso_week and tzoffset with their abbreviations,
        ' fail here with error 155.
        Throw Fail(155, "'" & p & "' is not a recognized datepart option.")
    End Function

    Private Function DatePart(part As String, d As Date) As Long
        Select Case NormPart(part)
            Case "year" : Return d.Year
            Case "quarter" : Return (d.Month - 1) \ 3 + 1
            Case "month" : Return d.Month
            Case "dayofyear" : Return d.DayOfYear
            Case "day" : Return d.Day
            ' Week and weekday always treat Sunday as the first day and ignore SET DATEFIRST,
            ' which SQL Server applies to these two parts.
            Case "week" : Return (d.DayOfYear + CInt(New Date(d.Year, 1, 1).DayOfWeek) - 1) \ 7 + 1
            Case "weekday" : Return CInt(d.DayOfWeek) + 1
            Case "hour" : Return d.Hour
            Case "minute" : Return d.Minute
            Case "second" : Return d.Second
            Case "millisecond" : Return d.Millisecond
            Case "microsecond" : Return (d.Ticks Mod TimeSpan.TicksPerSecond) \ 10
            Case Else : Return (d.Ticks Mod TimeSpan.TicksPerSecond) * 100
        End Select
    End Function

    Private Function DateName(part As String, d As Object) As Object
        If IsNull(d) Then Return Nothing
        Dim dt = TsqlType.ToDate(d)
        Select Case NormPart(part)
            Case "month" : Return dt.ToString("MMMM", CultureInfo.InvariantCulture)
            Case "weekday" : Return dt.ToString("dddd", CultureInfo.InvariantCulture)
        End Select
        Return DatePart(part, dt).ToString(CultureInfo.InvariantCulture)
    End Function

    Private Function DateAdd(part As String, n As Object, d As Object) As Object
        If IsNull(n) OrElse IsNull(d) Then Return Nothing
        Dim dt = TsqlType.ToDate(d)
        Dim k = Convert.ToDouble(n, CultureInfo.InvariantCulture)
        Dim ki = CInt(Math.Truncate(k))
        Dim r As Date
        Select Case NormPart(part)
            Case "year" : r = dt.AddYears(ki)
            Case "quarter" : r = dt.AddMonths(ki * 3)
            Case "month" : r = dt.AddMonths(ki)
            Case "dayofyear", "day", "weekday" : r = dt.AddDays(ki)
            Case "week" : r = dt.AddDays(ki * 7)
            Case "hour" : r = dt.AddHours(ki)
            Case "minute" : r = dt.AddMinutes(ki)
            Case "second" : r = dt.AddSeconds(ki)
            Case "millisecond" : r = dt.AddMilliseconds(ki)
            Case "microsecond" : r = dt.AddTicks(ki * 10L)
            Case Else : r = dt.AddTicks(ki \ 100)
        End Select
        Return TsqlType.FormatDate(r)
    End Function

    Private Function StartOfWeek(d As Date) As Date
        Return d.Date.AddDays(-CInt(d.DayOfWeek))
    End Function

    Private Function DateDiff(part As String, a As Object, b As Object) As Object
        If IsNull(a) OrElse IsNull(b) Then Return Nothing
        Dim x = TsqlType.ToDate(a)
        Dim y = TsqlType.ToDate(b)
        ' Results are 64-bit, so spans that overflow SQL Server's int result, such as seconds
        ' across more than about 68 years, are returned here instead of raising an error.
        Dim days = CLng((y.Date - x.Date).TotalDays)
        Select Case NormPart(part)
            Case "year" : Return CLng(y.Year - x.Year)
            Case "quarter" : Return CLng((y.Year - x.Year) * 4 + ((y.Month - 1) \ 3) - ((x.Month - 1) \ 3))
            Case "month" : Return CLng((y.Year - x.Year) * 12 + y.Month - x.Month)
            Case "dayofyear", "day", "weekday" : Return days
            Case "week" : Return CLng((StartOfWeek(y) - StartOfWeek(x)).TotalDays) \ 7
            Case "hour" : Return days * 24 + y.Hour - x.Hour
            Case "minute" : Return (days * 24 + y.Hour - x.Hour) * 60 + y.Minute - x.Minute
            Case "second" : Return ((days * 24 + y.Hour - x.Hour) * 60 + y.Minute - x.Minute) * 60 + y.Second - x.Second
            Case "millisecond" : Return CLng((y - x).TotalMilliseconds)
            Case "microsecond" : Return (y - x).Ticks \ 10
            Case Else : Return (y - x).Ticks * 100
        End Select
    End Function

    ''' <summary>
    ''' Only the one-argument form exists, unlike SQL Server's EOMONTH, which also takes a number of
    ''' months to add.
    ''' </summary>
    Private Function EndOfMonth(d As Date) As String
        Return TsqlType.FormatDate(New Date(d.Year, d.Month, Date.DaysInMonth(d.Year, d.Month)))
    End Function

    ' ================= numbers =================
    Private Function RoundValue(v As Object, n As Object) As Object
        ' Only the two-argument form is registered, so SQL Server's third argument, which
        ' truncates instead of rounding, is not available.
        If IsNull(v) OrElse IsNull(n) Then Return Nothing
        Dim digits = Convert.ToInt32(n)
        If TypeOf v Is Long Then
            If digits >= 0 Then Return v
            Dim f = CLng(Math.Pow(10, -digits))
            Return CLng(Math.Round(CLng(v) / f, MidpointRounding.AwayFromZero)) * f
        End If
        Dim d = Convert.ToDouble(v, CultureInfo.InvariantCulture)
        If digits >= 0 Then Return CDbl(Math.Round(CDec(d), Math.Min(digits, 28), MidpointRounding.AwayFromZero))
        Dim p = Math.Pow(10, -digits)
        Return Math.Round(d / p, MidpointRounding.AwayFromZero) * p
    End Function

    Private Function CeilFloor(v As Object, ceil As Boolean) As Object
        If IsNull(v) Then Return Nothing
        If TypeOf v Is Long Then Return v
        Dim d = Convert.ToDouble(v, CultureInfo.InvariantCulture)
        Return If(ceil, Math.Ceiling(d), Math.Floor(d))
    End Function

    Private Function MathFunction(a As Object()) As Object
        Dim name = CStr(a(0))
        If name = "pi" Then Return Math.PI
        ' The seed argument is ignored, so RAND(seed) does not repeat its sequence as it does in
        ' SQL Server.
        If name = "rand" Then Return Random.Shared.NextDouble()
        If a.Length < 2 OrElse IsNull(a(1)) Then Return Nothing
        Dim x = Convert.ToDouble(a(1), CultureInfo.InvariantCulture)
        Select Case name
            Case "power" : Return Math.Pow(x, Convert.ToDouble(a(2), CultureInfo.InvariantCulture))
            Case "sqrt" : Return Math.Sqrt(x)
            Case "exp" : Return Math.Exp(x)
            Case "log" : Return If(a.Length > 2, Math.Log(x, Convert.ToDouble(a(2), CultureInfo.InvariantCulture)), Math.Log(x))
            Case "log10" : Return Math.Log10(x)
            Case "square" : Return x * x
        End Select
        Return Nothing
    End Function

    Private Function IsNumeric(v As Object) As Object
        If IsNull(v) Then Return 0L
        If TypeOf v Is Long OrElse TypeOf v Is Double Then Return 1L
        Dim d As Decimal
        ' Lone symbols such as $, . or - give 0 here, whereas SQL Server's ISNUMERIC returns 1 for
        ' them.
        Return If(Decimal.TryParse(Str(v).Trim().TrimStart("$"c), NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture, d), 1L, 0L)
    End Function

    ' ================= catalog =================
    Public Function ObjectNamePart(name As String) As String
        Dim p As New TsqlParser(name)
        Try
            Dim parts = New List(Of String)
            For Each t In TsqlLexer.Tokenize(name)
                If t.IsName Then parts.Add(t.Text)
            Next
            If parts.Count = 0 Then Return Nothing
            Return parts.Last()
        Catch ex As TsqlException
            Return Nothing
        End Try
    End Function

    Private Function ObjectId(s As Session, a As Object()) As Object
        If a.Length = 0 OrElse IsNull(a(0)) Then Return Nothing
        Dim name = ObjectNamePart(Str(a(0)))
        ' Names beginning with # give NULL and any database or schema prefix is dropped, unlike
        ' SQL Server, which resolves temporary tables through tempdb and honours the prefix.
        If name Is Nothing OrElse name.StartsWith("#") Then Return Nothing
        Dim td = s.Cat.Find(name)
        If td Is Nothing Then Return Nothing
        If a.Length > 1 AndAlso Not IsNull(a(1)) Then
            Dim kind = Str(a(1)).Trim().ToUpperInvariant()
            If kind <> td.Kind Then Return Nothing
        End If
        Return CLng(td.ObjectId)
    End Function

    Private Function ObjectName(s As Session, id As Object) As Object
        If IsNull(id) Then Return Nothing
        Dim td = s.Cat.FindById(Convert.ToInt32(id))
        Return If(td Is Nothing, Nothing, td.Name)
    End Function

    Private Function ColLength(s As Session, t As Object, c As Object) As Object
        If IsNull(t) OrElse IsNull(c) Then Return Nothing
        Dim td = s.Cat.Find(ObjectNamePart(Str(t)))
        If td Is Nothing Then Return Nothing
        Dim col = td.FindColumn(Str(c))
        If col Is Nothing Then Return Nothing
        Return CLng(col.GetSqlType().MaxLengthBytes)
    End Function

    Private Function IdentCurrent(s As Session, t As Object) As Object
        If IsNull(t) Then Return Nothing
        Dim td = s.Cat.Find(ObjectNamePart(Str(t)))
        If td Is Nothing OrElse td.IdentityColumn Is Nothing Then Return Nothing
        Using cmd = s.Connection.CreateCommand()
            cmd.CommandText = "SELECT seq FROM sqlite_sequence WHERE name = @n"
            cmd.Parameters.AddWithValue("@n", td.Name)
            Dim v = cmd.ExecuteScalar()
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return td.IdentityColumn.Seed
            Return Convert.ToInt64(v)
        End Using
    End Function

    Private Function DbName(s As Session, id As Object) As Object
        ' Only the one-argument form exists; SQL Server's DB_NAME() with no argument returns the
        ' current database.
        If IsNull(id) Then Return Nothing
        Dim d = s.Server.ListDatabases().FirstOrDefault(Function(x) x.Id = Convert.ToInt32(id))
        Return If(d Is Nothing, Nothing, d.Name)
    End Function

    Private Function DbId(s As Session, n As Object) As Object
        If IsNull(n) Then Return Nothing
        Dim d = s.Server.ListDatabases().FirstOrDefault(Function(x) x.Name.Equals(Str(n), StringComparison.OrdinalIgnoreCase))
        Return If(d Is Nothing, Nothing, CType(CLng(d.Id), Object))
    End Function

    Private Function ServerProperty(s As Session, p As Object) As Object
        Select Case Str(p).ToLowerInvariant()
            Case "productversion" : Return "15.0.2000.5"
            Case "productlevel" : Return "RTM"
            Case "edition" : Return "Developer Edition (64-bit)"
            Case "engineedition" : Return 3L
            ' Both give the session's server name, whereas SQL Server's MachineName omits the
            ' instance part that ServerName includes.
            Case "machinename", "servername" : Return s.ServerName
            Case "collation" : Return "SQL_Latin1_General_CP1_CI_AS"
            Case "isintegratedsecurityonly" : Return 0L
        End Select
        Return Nothing
    End Function
End Module
