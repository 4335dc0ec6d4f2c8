' Stand-in for Microsoft SQL Server: writes TDS tokens (LOGINACK, ENVCHANGE, INFO/ERROR, COLMETADATA,
' ROW, DONE, RETURNSTATUS, FEATUREEXTACK) and encodes each SQL Server type's metadata and values.
Imports System.IO
Imports System.Text

''' <summary>
''' Builds a server's TDS reply in the Buffer stream: the token methods append login, environment,
''' message and completion tokens, and ColMetadata and Row write result sets. ColMetadata and Row
''' must get the same column list, because a NOT NULL column whose type has a fixed-length form is
''' described by that form, and Row then sends its values without a length byte.
''' </summary>
Public Class TdsWriter
    Public ReadOnly Buffer As New MemoryStream()
    Public Shared ReadOnly Ansi As Encoding = InitAnsi()
    ''' <summary>SQL_Latin1_General_CP1_CI_AS: LCID 0x0409, ignore case/kana/width, sort id 52 (code page 1252).</summary>
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Private Shared Function InitAnsi() As Encoding
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Return Encoding.GetEncoding(1252)
    End Function

    Public Const TokenColMetadata As Byte = &H81
    Public Const TokenError As Byte = &HAA
    Public Const TokenInfo As Byte = &HAB
    Public Const TokenLoginAck As Byte = &HAD
    Public Const TokenFeatureExtAck As Byte = &HAE
    Public Const TokenRow As Byte = &HD1
    Public Const TokenEnvChange As Byte = &HE3
    Public Const TokenDone As Byte = &HFD
    Public Const TokenDoneProc As Byte = &HFE
    Public Const TokenDoneInProc As Byte = &HFF
    Public Const TokenReturnStatus As Byte = &H79

    Public Const DoneMore As UShort = &H1
    Public Const DoneError As UShort = &H2
    Public Const DoneInXact As UShort = &H4
    Public Const DoneCount As UShort = &H10
    Public Const DoneAttn As UShort = &H20

    Public Sub WriteByte(b As Byte)
        Buffer.WriteByte(b)
    End Sub

    Public Sub WriteBytes(b As Byte())
        Buffer.Write(b, 0, b.Length)
    End Sub

    Public Sub WriteUShort(v As Integer)
        Buffer.WriteByte(CByte(v And &HFF))
        Buffer.WriteByte(CByte((v >> 8) And &HFF))
    End Sub

    Public Sub WriteInt(v As Integer)
        WriteBytes(BitConverter.GetBytes(v))
    End Sub

    Public Sub WriteUInt(v As UInteger)
        WriteBytes(BitConverter.GetBytes(v))
    End Sub

    Public Sub WriteLong(v As Long)
        WriteBytes(BitConverter.GetBytes(v))
    End Sub

    Public Sub WriteBVarChar(s As String)
        s = If(s, "")
        Buffer.WriteByte(CByte(s.Length))
        WriteBytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub WriteUsVarChar(s As String)
        s = If(s, "")
        WriteUShort(s.Length)
        WriteBytes(Encoding.Unicode.GetBytes(s))
    End Sub

    ' ---------------- tokens ----------------
    Public Sub LoginAck(tdsVersion As UInteger, progName As String)
        Dim nameBytes = Encoding.Unicode.GetBytes(progName)
        WriteByte(TokenLoginAck)
        WriteUShort(1 + 4 + 1 + nameBytes.Length + 4)
        WriteByte(1) ' SQL_TSQL
        ' the TDS version goes big-endian
        WriteByte(CByte((tdsVersion >> 24) And &HFF))
        WriteByte(CByte((tdsVersion >> 16) And &HFF))
        WriteByte(CByte((tdsVersion >> 8) And &HFF))
        WriteByte(CByte(tdsVersion And &HFF))
        WriteByte(CByte(progName.Length))
        WriteBytes(nameBytes)
        ' server version 15.0.2000
        WriteByte(15) : WriteByte(0) : WriteByte(&H7) : WriteByte(&HD0)
    End Sub

    Public Sub EnvChangeString(type As Byte, newValue As String, oldValue As String)
        Dim n = Encoding.Unicode.GetBytes(If(newValue, ""))
        Dim o = Encoding.Unicode.GetBytes(If(oldValue, ""))
        WriteByte(TokenEnvChange)
        WriteUShort(1 + 1 + n.Length + 1 + o.Length)
        WriteByte(type)
        WriteByte(CByte(n.Length \ 2)) : WriteBytes(n)
        WriteByte(CByte(o.Length \ 2)) : WriteBytes(o)
    End Sub

    Public Sub EnvChangeBytes(type As Byte, newValue As Byte(), oldValue As Byte())
        WriteByte(TokenEnvChange)
        WriteUShort(1 + 1 + newValue.Length + 1 + oldValue.Length)
        WriteByte(type)
        WriteByte(CByte(newValue.Length)) : WriteBytes(newValue)
        WriteByte(CByte(oldValue.Length)) : WriteBytes(oldValue)
    End Sub

    Public Sub Message(isError As Boolean, number As Integer, state As Byte, cls As Byte, text As String, serverName As String, line As Integer)
        Dim t = Encoding.Unicode.GetBytes(text)
        Dim sn = Encoding.Unicode.GetBytes(serverName)
        WriteByte(If(isError, TokenError, TokenInfo))
        WriteUShort(4 + 1 + 1 + 2 + t.Length + 1 + sn.Length + 1 + 4)
        WriteInt(number)
        WriteByte(state)
        WriteByte(cls)
        WriteUShort(text.Length) : WriteBytes(t)
        WriteByte(CByte(serverName.Length)) : WriteBytes(sn)
        ' When a message is raised inside a stored procedure, SQL Server puts that procedure's
        ' name here; this stub sends an empty name for every message.
        WriteByte(0) ' procedure name
        WriteInt(line)
    End Sub

    Public Sub Done(token As Byte, status As UShort, curCmd As UShort, count As Long)
        WriteByte(token)
        WriteUShort(status)
        WriteUShort(curCmd)
        WriteLong(count)
    End Sub

    Public Sub ReturnStatus(value As Integer)
        WriteByte(TokenReturnStatus)
        WriteInt(value)
    End Sub

    Public Sub FeatureExtAckEmpty()
        ' SQL Server lists here each feature from the login request that it supports; this stub
        ' sends only the terminator byte, so it acknowledges no feature.
        WriteByte(TokenFeatureExtAck)
        WriteByte(&HFF)
    End Sub

    ' ---------------- result sets ----------------
    Public Sub ColMetadata(cols As List(Of BoundColumn))
        WriteByte(TokenColMetadata)
        WriteUShort(cols.Count)
        For Each c In cols
            WriteInt(0) ' user type
            Dim flags = If(c.Nullable, 1, 0) Or &H8
            If c.IsIdentity Then flags = flags Or &H10
            WriteUShort(flags)
            If Not c.Nullable AndAlso FixedType(c.Type) <> 0 Then
                WriteByte(FixedType(c.Type))
            Else
                WriteTypeInfo(c.Type, c.BaseTable)
            End If
            WriteBVarChar(c.Name)
        Next
    End Sub

    ''' <summary>The fixed-length type SQL Server sends for a NOT NULL column (0 when the type has none);
    ''' SqlClient expects a non-nullable column's values without a length byte.</summary>
    Private Shared Function FixedType(t As TsqlType) As Byte
        Select Case t.Name
            Case "bit" : Return &H32
            Case "tinyint" : Return &H30
            Case "smallint" : Return &H34
            Case "int" : Return &H38
            Case "bigint" : Return &H7F
            Case "money" : Return &H3C
            Case "smallmoney" : Return &H7A
            Case "float" : Return &H3E
            Case "real" : Return &H3B
            Case "datetime" : Return &H3D
            Case "smalldatetime" : Return &H3A
        End Select
        Return 0
    End Function

    Private Sub WriteTypeInfo(t As TsqlType, baseTable As String)
        Select Case t.Name
            Case "bit" : WriteByte(&H68) : WriteByte(1)
            Case "tinyint" : WriteByte(&H26) : WriteByte(1)
            Case "smallint" : WriteByte(&H26) : WriteByte(2)
            Case "int" : WriteByte(&H26) : WriteByte(4)
            Case "bigint" : WriteByte(&H26) : WriteByte(8)
            Case "money" : WriteByte(&H6E) : WriteByte(8)
            Case "smallmoney" : WriteByte(&H6E) : WriteByte(4)
            Case "float" : WriteByte(&H6D) : WriteByte(8)
            Case "real" : WriteByte(&H6D) : WriteByte(4)
            Case "decimal", "numeric"
                WriteByte(If(t.Name = "decimal", CByte(&H6A), CByte(&H6C)))
                WriteByte(CByte(TsqlType.DecimalBytes(t.Precision)))
                WriteByte(CByte(t.Precision))
                WriteByte(CByte(t.Scale))
            Case "datetime" : WriteByte(&H6F) : WriteByte(8)
            Case "smalldatetime" : WriteByte(&H6F) : WriteByte(4)
            Case "date" : WriteByte(&H28)
            Case "time" : WriteByte(&H29) : WriteByte(CByte(t.Scale))
            Case "datetime2" : WriteByte(&H2A) : WriteByte(CByte(t.Scale))
            Case "datetimeoffset" : WriteByte(&H2B) : WriteByte(CByte(t.Scale))
            Case "char", "varchar"
                WriteByte(If(t.Name = "char", CByte(&HAF), CByte(&HA7)))
                WriteUShort(If(t.Length = -1, &HFFFF, t.Length))
                WriteBytes(Collation)
            Case "nchar", "nvarchar"
                WriteByte(If(t.Name = "nchar", CByte(&HEF), CByte(&HE7)))
                WriteUShort(If(t.Length = -1, &HFFFF, t.Length * 2))
                WriteBytes(Collation)
            Case "binary", "varbinary"
                WriteByte(If(t.Name = "binary", CByte(&HAD), CByte(&HA5)))
                WriteUShort(If(t.Length = -1, &HFFFF, t.Length))
            Case "text", "ntext", "image"
                WriteByte(If(t.Name = "text", CByte(&H23), If(t.Name = "ntext", CByte(&H63), CByte(&H22))))
                WriteInt(If(t.Name = "ntext", &H7FFFFFFE, &H7FFFFFFF))
                If t.Name <> "image" Then WriteBytes(Collation)
                ' table name: one part
                WriteByte(1)
                WriteUsVarChar(If(baseTable, ""))
            Case "uniqueidentifier" : WriteByte(&H24) : WriteByte(16)
            ' Types with no case of their own, such as xml or sql_variant, are described as
            ' nvarchar(max), and WriteValue sends their text; SQL Server describes each such
            ' column with its own type.
            Case Else
                ' anything else goes as nvarchar(max)
                WriteByte(&HE7) : WriteUShort(&HFFFF) : WriteBytes(Collation)
        End Select
    End Sub

    Public Sub Row(cols As List(Of BoundColumn), values As Object())
        WriteByte(TokenRow)
        For i = 0 To cols.Count - 1
            If Not cols(i).Nullable AndAlso FixedType(cols(i).Type) <> 0 Then
                ' fixed-length: the value without its length byte
                Dim tmp As New TdsWriter()
                tmp.WriteValue(cols(i).Type, values(i))
                Buffer.Write(tmp.Buffer.GetBuffer(), 1, CInt(tmp.Buffer.Length) - 1)
            Else
                WriteValue(cols(i).Type, values(i))
            End If
        Next
    End Sub

    Private Shared ReadOnly BaseDate As New Date(1900, 1, 1)

    Private Sub WriteValue(t As TsqlType, v As Object)
        Select Case t.Name
            Case "bit"
                If v Is Nothing Then WriteByte(0) Else WriteByte(1) : WriteByte(If(CBool(v), CByte(1), CByte(0)))
            Case "tinyint"
                If v Is Nothing Then WriteByte(0) Else WriteByte(1) : WriteByte(CByte(CLng(v) And &HFF))
            Case "smallint"
                If v Is Nothing Then WriteByte(0) Else WriteByte(2) : WriteBytes(BitConverter.GetBytes(CShort(CLng(v))))
            Case "int"
                If v Is Nothing Then WriteByte(0) Else WriteByte(4) : WriteInt(CInt(CLng(v)))
            Case "bigint"
                If v Is Nothing Then WriteByte(0) Else WriteByte(8) : WriteLong(CLng(v))
            Case "money", "smallmoney"
                If v Is Nothing Then
                    WriteByte(0)
                Else
                    Dim scaled = CLng(Math.Round(CDec(v) * 10000D, MidpointRounding.AwayFromZero))
                    If t.Name = "smallmoney" Then
                        WriteByte(4) : WriteInt(CInt(scaled))
                    Else
                        WriteByte(8)
                        WriteInt(CInt(scaled >> 32))
                        WriteUInt(CUInt(scaled And &HFFFFFFFFL))
                    End If
                End If
            Case "float"
                If v Is Nothing Then WriteByte(0) Else WriteByte(8) : WriteBytes(BitConverter.GetBytes(CDbl(v)))
            Case "real"
                If v Is Nothing Then WriteByte(0) Else WriteByte(4) : WriteBytes(BitConverter.GetBytes(CSng(CDbl(v))))
            Case "decimal", "numeric"
                If v Is Nothing Then
                    WriteByte(0)
                Else
                    WriteDecimal(CDec(v), t.Precision, t.Scale)
                End If
            Case "datetime"
                If v Is Nothing Then
                    WriteByte(0)
                Else
                    Dim d = CDate(v)
                    Dim days = CInt(Math.Floor((d.Date - BaseDate).TotalDays))
                    Dim ticks = CUInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
                    If ticks >= 25920000UI Then days += 1 : ticks = 0UI
                    WriteByte(8) : WriteInt(days) : WriteUInt(ticks)
                End If
            Case "smalldatetime"
                If v Is Nothing Then
                    WriteByte(0)
                Else
                    Dim d = CDate(v)
                    Dim mins = CInt(Math.Round(d.TimeOfDay.TotalMinutes))
                    Dim days = CInt((d.Date - BaseDate).TotalDays)
                    If mins >= 1440 Then days += 1 : mins = 0
                    WriteByte(4) : WriteUShort(days) : WriteUShort(mins)
                End If
            Case "date"
                If v Is Nothing Then WriteByte(0) Else WriteByte(3) : WriteDays(CDate(v))
            Case "time"
                If v Is Nothing Then WriteByte(0) Else WriteTime(CDate(v).TimeOfDay, t.Scale, True)
            Case "datetime2"
                If v Is Nothing Then
                    WriteByte(0)
                Else
                    Dim d = CDate(v)
                    WriteByte(CByte(TsqlType.TimeBytes(t.Scale) + 3))
                    WriteTime(d.TimeOfDay, t.Scale, False)
                    WriteDays(d)
                End If
            Case "datetimeoffset"
                If v Is Nothing Then
                    WriteByte(0)
                Else
                    Dim d = CDate(v)
                    WriteByte(CByte(TsqlType.TimeBytes(t.Scale) + 5))
                    WriteTime(d.TimeOfDay, t.Scale, False)
                    WriteDays(d)
                    ' SQL Server sends a datetimeoffset as its UTC time and date followed by the
                    ' offset in minutes; this stub writes the time and date of the converted Date
                    ' as they are, with an offset of zero.
                    WriteUShort(0)
                End If
            Case "char", "varchar", "nchar", "nvarchar"
                Dim bytes As Byte() = Nothing
                If v IsNot Nothing Then
                    Dim s = CStr(v)
                    If t.IsFixedChar AndAlso s.Length < t.Length Then s = s.PadRight(t.Length)
                    bytes = If(t.IsUnicode, Encoding.Unicode.GetBytes(s), Ansi.GetBytes(s))
                End If
                If t.Length = -1 Then WritePlp(bytes) Else WriteShortLen(bytes)
            Case "binary", "varbinary"
                Dim bytes = If(v Is Nothing, Nothing, CType(v, Byte()))
                If bytes IsNot Nothing AndAlso t.Name = "binary" AndAlso bytes.Length < t.Length Then
                    Array.Resize(bytes, t.Length)
                End If
                If t.Length = -1 Then WritePlp(bytes) Else WriteShortLen(bytes)
            Case "text", "ntext", "image"
                If v Is Nothing Then
                    WriteByte(0)
                Else
                    Dim bytes As Byte()
                    If t.Name = "image" Then
                        bytes = CType(v, Byte())
                    ElseIf t.Name = "ntext" Then
                        bytes = Encoding.Unicode.GetBytes(CStr(v))
                    Else
                        bytes = Ansi.GetBytes(CStr(v))
                    End If
                    ' SQL Server fills the text pointer and timestamp with values for the stored
                    ' data; this stub sends zeros for both.
                    WriteByte(16) : WriteBytes(New Byte(15) {}) ' text pointer
                    WriteBytes(New Byte(7) {}) ' timestamp
                    WriteInt(bytes.Length)
                    WriteBytes(bytes)
                End If
            Case "uniqueidentifier"
                If v Is Nothing Then WriteByte(0) Else WriteByte(16) : WriteBytes(CType(v, Guid).ToByteArray())
            Case Else
                WritePlp(If(v Is Nothing, Nothing, Encoding.Unicode.GetBytes(TsqlType.ValueToString(v))))
        End Select
    End Sub

    Private Sub WriteShortLen(bytes As Byte())
        If bytes Is Nothing Then
            WriteUShort(&HFFFF)
        Else
            WriteUShort(bytes.Length)
            WriteBytes(bytes)
        End If
    End Sub

    Private Sub WritePlp(bytes As Byte())
        If bytes Is Nothing Then
            WriteLong(-1L)
            Return
        End If
        WriteLong(bytes.Length)
        If bytes.Length > 0 Then
            WriteInt(bytes.Length)
            WriteBytes(bytes)
        End If
        WriteInt(0)
    End Sub

    Private Sub WriteDays(d As Date)
        Dim days = CInt((d.Date - Date.MinValue).TotalDays)
        WriteByte(CByte(days And &HFF))
        WriteByte(CByte((days >> 8) And &HFF))
        WriteByte(CByte((days >> 16) And &HFF))
    End Sub

    Private Sub WriteTime(ts As TimeSpan, scale As Integer, withLength As Boolean)
        Dim n = TsqlType.TimeBytes(scale)
        Dim units = ts.Ticks \ CLng(Math.Pow(10, 7 - scale))
        If withLength Then WriteByte(CByte(n))
        For i = 0 To n - 1
            WriteByte(CByte((units >> (8 * i)) And &HFF))
        Next
    End Sub

    Private Sub WriteDecimal(d As Decimal, precision As Integer, scale As Integer)
        Dim rounded = Math.Round(d, Math.Min(scale, 28), MidpointRounding.AwayFromZero)
        ' the magnitude as an integer scaled by 10^scale
        Dim mag = Numerics.BigInteger.Abs(New Numerics.BigInteger(Decimal.Truncate(Math.Abs(rounded))))
        Dim frac = Math.Abs(rounded) - Decimal.Truncate(Math.Abs(rounded))
        Dim scaled = mag * Numerics.BigInteger.Pow(10, scale) + New Numerics.BigInteger(Decimal.Truncate(frac * CDec(Math.Pow(10, Math.Min(scale, 28)))))
        Dim len = TsqlType.DecimalBytes(precision)
        WriteByte(CByte(len))
        WriteByte(If(rounded < 0, CByte(0), CByte(1)))
        Dim bytes = scaled.ToByteArray()
        Dim outBytes(len - 2) As Byte
        Array.Copy(bytes, outBytes, Math.Min(bytes.Length, outBytes.Length))
        WriteBytes(outBytes)
    End Sub
End Class
