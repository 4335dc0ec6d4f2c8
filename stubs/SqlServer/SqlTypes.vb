' Stand-in for Microsoft SQL Server: T-SQL data types (names, lengths, precision, catalog numbers,
' precedence) and the conversions between SQLite storage values and SQL Server values.
Imports System.Globalization

''' <summary>
''' Describes T-SQL data types as values with a name, length, precision and scale, and converts
''' values between that type and SQLite storage. Create turns a parsed type name into a TsqlType;
''' the catalog properties answer sys.columns and INFORMATION_SCHEMA queries. ToStorage, ToClrValue
''' and ValueToString map values between SQLite and .NET. This stub imitates SQL Server and does not
''' reproduce all of its checks.
''' </summary>
Public Class TsqlType
    Public Name As String
    ''' <summary>Characters for character types, bytes for binary types; -1 = MAX.</summary>
    Public Length As Integer
    Public Precision As Integer
    Public Scale As Integer

    Public Sub New()
    End Sub

    Public Sub New(name As String, Optional length As Integer = 0, Optional precision As Integer = 0, Optional scale As Integer = 0)
        Me.Name = name
        Me.Length = length
        Me.Precision = precision
        Me.Scale = scale
    End Sub

    Public Shared ReadOnly Property Int As TsqlType
        Get
            Return New TsqlType("int")
        End Get
    End Property
    Public Shared ReadOnly Property BigInt As TsqlType
        Get
            Return New TsqlType("bigint")
        End Get
    End Property
    Public Shared ReadOnly Property Bit As TsqlType
        Get
            Return New TsqlType("bit")
        End Get
    End Property
    Public Shared ReadOnly Property DateTime As TsqlType
        Get
            Return New TsqlType("datetime")
        End Get
    End Property
    Public Shared ReadOnly Property Float As TsqlType
        Get
            Return New TsqlType("float")
        End Get
    End Property
    Public Shared Function NVarChar(len As Integer) As TsqlType
        Return New TsqlType("nvarchar", len)
    End Function
    Public Shared Function VarChar(len As Integer) As TsqlType
        Return New TsqlType("varchar", len)
    End Function
    Public Shared Function Numeric(p As Integer, s As Integer) As TsqlType
        Return New TsqlType("numeric", 0, p, s)
    End Function

    Public Function Clone() As TsqlType
        Return New TsqlType(Name, Length, Precision, Scale)
    End Function

    Private Shared ReadOnly Synonyms As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"integer", "int"}, {"dec", "decimal"}, {"character", "char"}, {"double", "float"},
        {"rowversion", "binary"}, {"timestamp", "binary"}, {"sysname", "nvarchar"}}

    Private Shared ReadOnly Known As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "bigint", "int", "smallint", "tinyint", "bit", "money", "smallmoney", "decimal", "numeric", "float", "real",
        "datetime", "smalldatetime", "date", "time", "datetime2", "datetimeoffset", "char", "varchar", "nchar", "nvarchar",
        "text", "ntext", "image", "binary", "varbinary", "uniqueidentifier", "xml", "sql_variant"}

    Public Shared Function IsTypeName(name As String) As Boolean
        Return Known.Contains(name) OrElse Synonyms.ContainsKey(name)
    End Function

    ''' <summary>Makes a type from its name and the numbers in parentheses (-1 for MAX); forCast picks CAST's default lengths.</summary>
    Public Shared Function Create(rawName As String, args As List(Of Integer), Optional forCast As Boolean = False) As TsqlType
        Dim name = rawName.ToLowerInvariant()
        Dim t As New TsqlType()
        If name = "sysname" Then Return New TsqlType("nvarchar", 128)
        If name = "timestamp" OrElse name = "rowversion" Then Return New TsqlType("binary", 8)
        If Synonyms.ContainsKey(name) Then name = Synonyms(name)
        If Not Known.Contains(name) Then Throw New TsqlException(2715, "Column, parameter, or variable #1: Cannot find data type " & rawName & ".")
        t.Name = name
        Dim a0 As Integer = If(args IsNot Nothing AndAlso args.Count > 0, args(0), Integer.MinValue)
        Dim a1 As Integer = If(args IsNot Nothing AndAlso args.Count > 1, args(1), Integer.MinValue)
        Select Case name
            Case "char", "varchar", "nchar", "nvarchar", "binary", "varbinary"
                ' No range checks are made, unlike SQL Server, which rejects varchar or binary
                ' over 8000, nvarchar over 4000, and decimal precision outside 1 to 38 or a scale
                ' above the precision.
                t.Length = If(a0 = Integer.MinValue, If(forCast, 30, 1), a0)
                If t.Length = -1 AndAlso (name = "char" OrElse name = "nchar" OrElse name = "binary") Then Throw TsqlException.Syntax("max")
            Case "decimal", "numeric"
                t.Precision = If(a0 = Integer.MinValue, 18, a0)
                t.Scale = If(a1 = Integer.MinValue, 0, a1)
            Case "float"
                If a0 <> Integer.MinValue AndAlso a0 <= 24 Then t.Name = "real"
            Case "datetime2", "time", "datetimeoffset"
                t.Scale = If(a0 = Integer.MinValue, 7, a0)
        End Select
        t.FillDefaults()
        Return t
    End Function

    Private Sub FillDefaults()
        Select Case Name
            Case "bigint" : Precision = 19
            Case "int" : Precision = 10
            Case "smallint" : Precision = 5
            Case "tinyint" : Precision = 3
            Case "bit" : Precision = 1
            Case "money" : Precision = 19 : Scale = 4
            Case "smallmoney" : Precision = 10 : Scale = 4
            Case "float" : Precision = 53
            Case "real" : Precision = 24
            Case "datetime" : Precision = 23 : Scale = 3
            Case "smalldatetime" : Precision = 16
            Case "date" : Precision = 10
            Case "time" : Precision = If(Scale = 0, 8, 9 + Scale)
            Case "datetime2" : Precision = If(Scale = 0, 19, 20 + Scale)
            Case "datetimeoffset" : Precision = If(Scale = 0, 26, 27 + Scale)
        End Select
    End Sub

    ''' <summary>The type as T-SQL writes it, e.g. nvarchar(200), decimal(18,2), varchar(max).</summary>
    Public Function ToSql() As String
        Select Case Name
            Case "char", "varchar", "nchar", "nvarchar", "binary", "varbinary"
                Return Name & "(" & If(Length = -1, "max", Length.ToString()) & ")"
            Case "decimal", "numeric"
                Return Name & "(" & Precision & "," & Scale & ")"
            Case "datetime2", "time", "datetimeoffset"
                Return Name & "(" & Scale & ")"
            Case Else
                Return Name
        End Select
    End Function

    Public ReadOnly Property IsString As Boolean
        Get
            Select Case Name
                Case "char", "varchar", "nchar", "nvarchar", "text", "ntext" : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IsUnicode As Boolean
        Get
            Return Name = "nchar" OrElse Name = "nvarchar" OrElse Name = "ntext"
        End Get
    End Property

    Public ReadOnly Property IsBinary As Boolean
        Get
            Return Name = "binary" OrElse Name = "varbinary" OrElse Name = "image"
        End Get
    End Property

    Public ReadOnly Property IsInteger As Boolean
        Get
            Return Name = "bigint" OrElse Name = "int" OrElse Name = "smallint" OrElse Name = "tinyint" OrElse Name = "bit"
        End Get
    End Property

    Public ReadOnly Property IsExactDecimal As Boolean
        Get
            Return Name = "decimal" OrElse Name = "numeric" OrElse Name = "money" OrElse Name = "smallmoney"
        End Get
    End Property

    Public ReadOnly Property IsNumeric As Boolean
        Get
            Return IsInteger OrElse IsExactDecimal OrElse Name = "float" OrElse Name = "real"
        End Get
    End Property

    Public ReadOnly Property IsDateTime As Boolean
        Get
            Select Case Name
                Case "datetime", "smalldatetime", "date", "time", "datetime2", "datetimeoffset" : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IsFixedChar As Boolean
        Get
            Return Name = "char" OrElse Name = "nchar"
        End Get
    End Property

    ''' <summary>SQL Server's data type precedence: a higher number wins in expressions.</summary>
    Public ReadOnly Property Precedence As Integer
        Get
            Select Case Name
                Case "sql_variant" : Return 30
                Case "xml" : Return 29
                Case "datetimeoffset" : Return 28
                Case "datetime2" : Return 27
                Case "datetime" : Return 26
                Case "smalldatetime" : Return 25
                Case "date" : Return 24
                Case "time" : Return 23
                Case "float" : Return 22
                Case "real" : Return 21
                Case "decimal", "numeric" : Return 20
                Case "money" : Return 19
                Case "smallmoney" : Return 18
                Case "bigint" : Return 17
                Case "int" : Return 16
                Case "smallint" : Return 15
                Case "tinyint" : Return 14
                Case "bit" : Return 13
                Case "ntext" : Return 12
                Case "text" : Return 11
                Case "image" : Return 10
                Case "uniqueidentifier" : Return 8
                Case "nvarchar" : Return 7
                Case "nchar" : Return 6
                Case "varchar" : Return 5
                Case "char" : Return 4
                Case "varbinary" : Return 3
                Case "binary" : Return 2
            End Select
            Return 0
        End Get
    End Property

    ' ---- catalog numbers (sys.columns / INFORMATION_SCHEMA) ----

    Public ReadOnly Property SystemTypeId As Integer
        Get
            Select Case Name
                Case "bigint" : Return 127
                Case "int" : Return 56
                Case "smallint" : Return 52
                Case "tinyint" : Return 48
                Case "bit" : Return 104
                Case "money" : Return 60
                Case "smallmoney" : Return 122
                Case "decimal" : Return 106
                Case "numeric" : Return 108
                Case "float" : Return 62
                Case "real" : Return 59
                Case "datetime" : Return 61
                Case "smalldatetime" : Return 58
                Case "date" : Return 40
                Case "time" : Return 41
                Case "datetime2" : Return 42
                Case "datetimeoffset" : Return 43
                Case "char" : Return 175
                Case "varchar" : Return 167
                Case "nchar" : Return 239
                Case "nvarchar" : Return 231
                Case "text" : Return 35
                Case "ntext" : Return 99
                Case "image" : Return 34
                Case "binary" : Return 173
                Case "varbinary" : Return 165
                Case "uniqueidentifier" : Return 36
                Case "xml" : Return 241
                Case "sql_variant" : Return 98
            End Select
            Return 0
        End Get
    End Property

    ''' <summary>sys.columns.max_length: bytes, -1 for MAX.</summary>
    Public ReadOnly Property MaxLengthBytes As Integer
        Get
            Select Case Name
                Case "bigint", "money", "float", "datetime" : Return 8
                Case "int", "smallmoney", "real", "smalldatetime" : Return 4
                Case "smallint" : Return 2
                Case "tinyint", "bit" : Return 1
                ' Returns one byte less than the storage size, whereas SQL Server's sys.columns
                ' reports 5, 9, 13 or 17 for decimal and numeric.
                Case "decimal", "numeric" : Return DecimalBytes(Precision) - 1
                Case "date" : Return 3
                Case "time" : Return TimeBytes(Scale)
                Case "datetime2" : Return TimeBytes(Scale) + 3
                Case "datetimeoffset" : Return TimeBytes(Scale) + 5
                Case "char", "varchar", "binary", "varbinary" : Return Length
                Case "nchar", "nvarchar" : Return If(Length = -1, -1, Length * 2)
                Case "text", "ntext", "image", "uniqueidentifier" : Return 16
                Case "xml" : Return -1
            End Select
            Return 0
        End Get
    End Property

    ''' <summary>INFORMATION_SCHEMA.COLUMNS.CHARACTER_MAXIMUM_LENGTH (Nothing for non-character types).</summary>
    Public ReadOnly Property CharMaxLength As Object
        Get
            Select Case Name
                Case "char", "varchar", "nchar", "nvarchar", "binary", "varbinary" : Return Length
                Case "text", "image" : Return 2147483647
                Case "ntext" : Return 1073741823
                Case "xml" : Return -1
            End Select
            Return Nothing
        End Get
    End Property

    Public Shared Function DecimalBytes(precision As Integer) As Integer
        If precision <= 9 Then Return 5
        If precision <= 19 Then Return 9
        If precision <= 28 Then Return 13
        Return 17
    End Function

    Public Shared Function TimeBytes(scale As Integer) As Integer
        If scale <= 2 Then Return 3
        If scale <= 4 Then Return 4
        Return 5
    End Function

    ''' <summary>The SQLite column type that gives the right storage affinity.</summary>
    Public Function SqliteType() As String
        If IsInteger Then Return "INTEGER"
        If IsNumeric Then Return "REAL"
        If IsBinary Then Return "BLOB"
        Return "TEXT"
    End Function

    ' ---- values ----

    Public Const DateFormat As String = "yyyy-MM-dd HH:mm:ss.fffffff"

    Public Shared Function FormatDate(d As Date) As String
        Return d.ToString(DateFormat, CultureInfo.InvariantCulture)
    End Function

    Private Shared ReadOnly DateFormats As String() = {
        "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-dd", "yyyyMMdd", "yyyyMMdd HH:mm:ss.FFFFFFF",
        "yyyy-MM-dd HH:mm", "yyyy-MM-ddTHH:mm", "yyyy-MM-dd HH:mm:ss.FFFFFFFzzz", "yyyy-MM-ddTHH:mm:ss.FFFFFFFzzz",
        "HH:mm:ss.FFFFFFF", "HH:mm", "MM/dd/yyyy", "MM/dd/yyyy HH:mm:ss.FFFFFFF", "M/d/yyyy", "M/d/yyyy H:mm:ss", "M/d/yyyy h:mm:ss tt",
        "MMM d yyyy h:mmtt", "MMM d yyyy", "d MMM yyyy", "yyyy/MM/dd", "yyyy/MM/dd HH:mm:ss.FFFFFFF"}

    Public Shared Function TryParseDate(s As String, ByRef d As Date) As Boolean
        s = s.Trim()
        If Date.TryParseExact(s, DateFormats, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces Or DateTimeStyles.NoCurrentDateDefault, d) Then
            If d.Year = 1 AndAlso d.Month = 1 AndAlso d.Day = 1 AndAlso Not s.Contains("-"c) AndAlso Not s.Contains("/"c) Then d = New Date(1900, 1, 1) + d.TimeOfDay
            Return True
        End If
        Return Date.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d)
    End Function

    Public Shared Function ToDate(v As Object) As Date
        If TypeOf v Is Date Then Return CDate(v)
        If TypeOf v Is DateTimeOffset Then Return CType(v, DateTimeOffset).DateTime
        ' Numbers become days since 1900 for every date type here, whereas SQL Server allows this
        ' only for datetime and smalldatetime and refuses it for date, time, datetime2 and
        ' datetimeoffset.
        If TypeOf v Is Long OrElse TypeOf v Is Double OrElse TypeOf v Is Integer OrElse TypeOf v Is Decimal Then
            ' SQL Server counts numbers as days since 1900-01-01
            Return New Date(1900, 1, 1).AddDays(Convert.ToDouble(v, CultureInfo.InvariantCulture))
        End If
        Dim d As Date
        If TryParseDate(Convert.ToString(v, CultureInfo.InvariantCulture), d) Then Return d
        Throw New TsqlException(241, "Conversion failed when converting date and/or time from character string.", 16, True)
    End Function

    Private Shared Function ToDecimal(v As Object) As Decimal
        If TypeOf v Is Double Then Return CDec(CDbl(v))
        If TypeOf v Is String Then
            ' A leading dollar sign is stripped for decimal and numeric as well, while SQL Server
            ' accepts currency symbols only when converting to money.
            Dim s = CStr(v).Trim().TrimStart("$"c)
            Dim d As Decimal
            If Decimal.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
            Throw New TsqlException(8114, "Error converting data type varchar to numeric.", 16, True)
        End If
        If TypeOf v Is Byte() Then Throw New TsqlException(8114, "Error converting data type varbinary to numeric.", 16, True)
        Return Convert.ToDecimal(v, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function ToLong(v As Object, typeName As String) As Long
        If TypeOf v Is String Then
            Dim s = CStr(v).Trim()
            Dim l As Long
            If Long.TryParse(s, NumberStyles.Integer, CultureInfo.InvariantCulture, l) Then Return l
            If typeName = "bit" Then
                If s.Equals("true", StringComparison.OrdinalIgnoreCase) Then Return 1
                If s.Equals("false", StringComparison.OrdinalIgnoreCase) Then Return 0
            End If
            Throw New TsqlException(245, "Conversion failed when converting the varchar value '" & s & "' to data type " & typeName & ".", 16, True)
        End If
        If TypeOf v Is Double Then Return CLng(Math.Truncate(CDbl(v)))
        If TypeOf v Is Decimal Then Return CLng(Math.Truncate(CDec(v)))
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        Return Convert.ToInt64(v, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Converts a SQLite (or parameter) value to the .NET value this type carries on the wire.
    ''' Nothing stays Nothing.</summary>
    Public Function ToClrValue(v As Object) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        Select Case Name
            Case "bit"
                Return ToLong(v, Name) <> 0
            ' The result is not checked against the target's range, unlike SQL Server, which
            ' raises an arithmetic overflow for values outside int, smallint or tinyint.
            Case "bigint", "int", "smallint", "tinyint"
                Return ToLong(v, Name)
            Case "money", "smallmoney"
                Return Math.Round(ToDecimal(v), 4, MidpointRounding.AwayFromZero)
            Case "decimal", "numeric"
                Return Math.Round(ToDecimal(v), Math.Min(Scale, 28), MidpointRounding.AwayFromZero)
            Case "float", "real"
                If TypeOf v Is String Then Return Double.Parse(CStr(v), CultureInfo.InvariantCulture)
                Return Convert.ToDouble(v, CultureInfo.InvariantCulture)
            ' Always returns a Date, whereas SqlClient returns TimeSpan for time and
            ' DateTimeOffset for datetimeoffset.
            Case "datetime", "smalldatetime", "date", "time", "datetime2", "datetimeoffset"
                Return ToDate(v)
            Case "binary", "varbinary", "image"
                If TypeOf v Is Byte() Then Return v
                If TypeOf v Is String Then Return Text.Encoding.GetEncoding(1252).GetBytes(CStr(v))
                If TypeOf v Is Long Then Return BitConverter.GetBytes(CLng(v)).Reverse().ToArray()
                Return New Byte() {}
            Case "uniqueidentifier"
                If TypeOf v Is Guid Then Return v
                If TypeOf v Is Byte() Then Return New Guid(CType(v, Byte()))
                Return Guid.Parse(CStr(v))
            Case Else
                Return ValueToString(v)
        End Select
    End Function

    Public Shared Function ValueToString(v As Object) As String
        If TypeOf v Is String Then Return CStr(v)
        If TypeOf v Is Double Then
            Dim d = CDbl(v)
            ' SQL Server's default float-to-string conversion keeps at most six significant
            ' digits, for example 1.23457e+006 for 1234567, which differs from the whole-number
            ' and round-trip text used here.
            If d = Math.Floor(d) AndAlso Math.Abs(d) < 1.0E+15 Then Return d.ToString("0", CultureInfo.InvariantCulture)
            Return d.ToString("R", CultureInfo.InvariantCulture)
        End If
        If TypeOf v Is Byte() Then Return Text.Encoding.GetEncoding(1252).GetString(CType(v, Byte()))
        If TypeOf v Is Date Then Return CDate(v).ToString("MMM d yyyy h:mmtt", CultureInfo.InvariantCulture)
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Converts a .NET value to what is stored in SQLite for a column or parameter of this type.</summary>
    Public Function ToStorage(v As Object) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        Select Case Name
            Case "bit", "bigint", "int", "smallint", "tinyint"
                Return ToLong(v, Name)
            Case "money", "smallmoney", "decimal", "numeric", "float", "real"
                If TypeOf v Is Double Then Return v
                Return CDbl(ToDecimal(v))
            ' No rounding or range checks are applied, unlike SQL Server, which rounds datetime to
            ' 1/300 second and smalldatetime to the minute, and rejects dates outside each type's
            ' range.
            Case "datetime", "smalldatetime", "datetime2", "datetimeoffset"
                Return FormatDate(ToDate(v))
            Case "date"
                Return FormatDate(ToDate(v).Date)
            Case "time"
                Return ToDate(v).ToString("HH:mm:ss.fffffff", CultureInfo.InvariantCulture)
            Case "binary", "varbinary", "image"
                Return ToClrValue(v)
            Case "uniqueidentifier"
                Return CType(ToClrValue(v), Guid).ToString().ToUpperInvariant()
            Case Else
                Return ValueToString(v)
        End Select
    End Function

    ''' <summary>Picks a type from stored values when an expression's type can't be worked out.</summary>
    Public Shared Function FromValue(v As Object) As TsqlType
        If TypeOf v Is Long Then
            Dim l = CLng(v)
            If l >= Integer.MinValue AndAlso l <= Integer.MaxValue Then Return Int
            Return BigInt
        End If
        If TypeOf v Is Double Then Return Float
        If TypeOf v Is Byte() Then Return New TsqlType("varbinary", -1)
        If TypeOf v Is String Then Return NVarChar(If(CStr(v).Length > 4000, -1, 4000))
        Return Nothing
    End Function
End Class
