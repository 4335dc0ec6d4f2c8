' Stand-in for Microsoft SQL Server: the catalog of each database (tables and views with the T-SQL type,
' nullability, identity, default and keys declared for every column), kept inside the SQLite file in
' __tsql_catalog, and the SQLite DDL generated from it.
Imports System.Text
Imports System.Text.Json
Imports Microsoft.Data.Sqlite

''' <summary>
''' Keeps one JSON definition per table or view in a SQLite table and builds SQLite DDL from it.
''' Objects are keyed by bare name with case ignored, so there are no schemas and a case-sensitive
''' collation has no effect on names, unlike SQL Server.
''' </summary>
Public Class ColumnDef
    Public Property Name As String
    Public Property TypeName As String
    Public Property Length As Integer
    Public Property Precision As Integer
    Public Property Scale As Integer
    Public Property Nullable As Boolean = True
    Public Property Identity As Boolean
    Public Property Seed As Long = 1
    Public Property Increment As Long = 1
    Public Property DefaultName As String
    ''' <summary>The default as SQL Server shows it in COLUMN_DEFAULT, e.g. ((1)) or (getdate()).</summary>
    Public Property DefaultDefinition As String
    ''' <summary>The default expression as written (T-SQL), used to build SQLite's DEFAULT.</summary>
    Public Property DefaultSql As String

    Public Function GetSqlType() As TsqlType
        Return New TsqlType(TypeName, Length, Precision, Scale)
    End Function

    Public Sub SetSqlType(t As TsqlType)
        TypeName = t.Name
        Length = t.Length
        Precision = t.Precision
        Scale = t.Scale
    End Sub

    Public Function Copy() As ColumnDef
        Return CType(MemberwiseClone(), ColumnDef)
    End Function
End Class

Public Class KeyDef
    Public Property Name As String
    ''' <summary>PK, UQ (unique constraint) or IX (index)</summary>
    Public Property Kind As String
    Public Property Columns As New List(Of String)
    Public Property Clustered As Boolean
    Public Property IsUnique As Boolean
End Class

Public Class ForeignKeyDef
    Public Property Name As String
    Public Property Columns As New List(Of String)
    Public Property RefTable As String
    Public Property RefColumns As New List(Of String)
End Class

Public Class CheckDef
    Public Property Name As String
    Public Property Definition As String
End Class

Public Class TableDef
    Public Property ObjectId As Integer
    Public Property Name As String
    ''' <summary>U = table, V = view</summary>
    Public Property Kind As String = "U"
    Public Property Columns As New List(Of ColumnDef)
    Public Property Keys As New List(Of KeyDef)
    Public Property ForeignKeys As New List(Of ForeignKeyDef)
    Public Property Checks As New List(Of CheckDef)
    Public Property ViewDefinition As String
    Public Property CreateDate As String

    Public Function FindColumn(name As String) As ColumnDef
        For Each c In Columns
            If String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) Then Return c
        Next
        Return Nothing
    End Function

    Public Function ColumnIndex(name As String) As Integer
        For i = 0 To Columns.Count - 1
            If String.Equals(Columns(i).Name, name, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    Public ReadOnly Property PrimaryKey As KeyDef
        Get
            Return Keys.FirstOrDefault(Function(k) k.Kind = "PK")
        End Get
    End Property

    Public ReadOnly Property IdentityColumn As ColumnDef
        Get
            Return Columns.FirstOrDefault(Function(c) c.Identity)
        End Get
    End Property

    Public Function Clone() As TableDef
        Dim json = JsonSerializer.Serialize(Me)
        Return JsonSerializer.Deserialize(Of TableDef)(json)
    End Function

    ''' <summary>index_id as sys.indexes numbers it: 0 heap, 1 clustered, 2.. the others in order.</summary>
    Public Function IndexIds() As List(Of Tuple(Of Integer, KeyDef))
        Dim list As New List(Of Tuple(Of Integer, KeyDef))
        Dim clustered = Keys.FirstOrDefault(Function(k) k.Clustered)
        list.Add(Tuple.Create(If(clustered Is Nothing, 0, 1), clustered))
        Dim nextId = 2
        For Each k In Keys
            If k Is clustered Then Continue For
            list.Add(Tuple.Create(nextId, k))
            nextId += 1
        Next
        Return list
    End Function
End Class

Public Class Catalog
    Public Tables As New Dictionary(Of String, TableDef)(StringComparer.OrdinalIgnoreCase)
    Public SchemaVersion As Long = -1

    Public Const CatalogTable As String = "__tsql_catalog"

    Public Shared Sub EnsureCatalogTable(cn As SqliteConnection)
        Exec(cn, "CREATE TABLE IF NOT EXISTS " & CatalogTable & " (name TEXT NOT NULL PRIMARY KEY COLLATE NOCASE, object_id INTEGER NOT NULL, definition TEXT NOT NULL)")
    End Sub

    Public Shared Function Load(cn As SqliteConnection) As Catalog
        Dim c As New Catalog()
        c.SchemaVersion = CurrentSchemaVersion(cn)
        Using cmd = cn.CreateCommand()
            cmd.CommandText = "SELECT definition FROM " & CatalogTable
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Dim t = JsonSerializer.Deserialize(Of TableDef)(r.GetString(0))
                    c.Tables(t.Name) = t
                End While
            End Using
        End Using
        Return c
    End Function

    Public Shared Function CurrentSchemaVersion(cn As SqliteConnection) As Long
        Using cmd = cn.CreateCommand()
            cmd.CommandText = "PRAGMA schema_version"
            Return Convert.ToInt64(cmd.ExecuteScalar())
        End Using
    End Function

    Public Function Find(name As String) As TableDef
        Dim t As TableDef = Nothing
        If name IsNot Nothing AndAlso Tables.TryGetValue(name, t) Then Return t
        Return Nothing
    End Function

    Public Function FindById(id As Integer) As TableDef
        Return Tables.Values.FirstOrDefault(Function(t) t.ObjectId = id)
    End Function

    Public Shared Sub Save(cn As SqliteConnection, t As TableDef)
        Using cmd = cn.CreateCommand()
            cmd.CommandText = "INSERT OR REPLACE INTO " & CatalogTable & " (name, object_id, definition) VALUES (@n, @id, @d)"
            cmd.Parameters.AddWithValue("@n", t.Name)
            cmd.Parameters.AddWithValue("@id", t.ObjectId)
            cmd.Parameters.AddWithValue("@d", JsonSerializer.Serialize(t))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub Remove(cn As SqliteConnection, name As String)
        Using cmd = cn.CreateCommand()
            cmd.CommandText = "DELETE FROM " & CatalogTable & " WHERE name = @n"
            cmd.Parameters.AddWithValue("@n", name)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function NextObjectId(cn As SqliteConnection) As Integer
        Using cmd = cn.CreateCommand()
            cmd.CommandText = "SELECT IFNULL(MAX(object_id), 0) FROM " & CatalogTable
            Dim max = Convert.ToInt32(cmd.ExecuteScalar())
            ' object ids look like SQL Server's: large and spread out
            Return If(max = 0, 245575913, max + 16000057)
        End Using
    End Function

    Public Shared Sub Exec(cn As SqliteConnection, sql As String)
        Using cmd = cn.CreateCommand()
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function Q(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    ''' <summary>The SQLite CREATE TABLE for a table definition (under the given SQLite name).</summary>
    Public Shared Function SqliteDdl(t As TableDef, sqliteName As String, defaultSql As Func(Of ColumnDef, String)) As String
        Dim sb As New StringBuilder()
        sb.Append("CREATE TABLE ").Append(Q(sqliteName)).Append(" (")
        Dim identity = t.IdentityColumn
        Dim first = True
        For Each c In t.Columns
            If Not first Then sb.Append(", ")
            first = False
            Dim ty = c.GetSqlType()
            sb.Append(Q(c.Name)).Append(" "c)
            If c.Identity Then
                ' The identity column becomes SQLite's rowid whatever T-SQL type it was declared
                ' with, so this DDL keeps no range for a tinyint or decimal(10,0) identity. SQL
                ' Server raises an overflow once that type's range is used up.
                sb.Append("INTEGER PRIMARY KEY AUTOINCREMENT")
            Else
                sb.Append(ty.SqliteType())
                If Not c.Nullable Then sb.Append(" NOT NULL")
            End If
            Dim d = defaultSql(c)
            If d IsNot Nothing Then sb.Append(" DEFAULT (").Append(d).Append(")")
            If ty.IsString Then
                sb.Append(" COLLATE TSQL")
            ElseIf ty.Name = "uniqueidentifier" Then
                sb.Append(" COLLATE NOCASE")
            End If
        Next
        For Each k In t.Keys
            If k.Kind = "IX" Then Continue For
            If k.Kind = "PK" AndAlso identity IsNot Nothing AndAlso k.Columns.Count = 1 AndAlso String.Equals(k.Columns(0), identity.Name, StringComparison.OrdinalIgnoreCase) Then Continue For
            sb.Append(", CONSTRAINT ").Append(Q(k.Name))
            ' with an identity column as rowid, another primary key is kept as a unique constraint
            sb.Append(If(k.Kind = "PK" AndAlso identity Is Nothing, " PRIMARY KEY (", " UNIQUE ("))
            sb.Append(String.Join(", ", k.Columns.Select(Function(x) Q(x))))
            sb.Append(")")
        Next
        sb.Append(")")
        Return sb.ToString()
    End Function

    Public Shared Function SqliteIndexDdl(t As TableDef, k As KeyDef) As String
        Return "CREATE " & If(k.IsUnique, "UNIQUE ", "") & "INDEX " & Q(t.Name & "$" & k.Name) & " ON " & Q(t.Name) &
            " (" & String.Join(", ", k.Columns.Select(Function(x) Q(x))) & ")"
    End Function

    ''' <summary>SQL Server's stored form of a default: ((1)) for numbers, ('x') for strings, (expr) otherwise.</summary>
    Public Shared Function DefaultDefinitionText(text As String) As String
        Dim t = text.Trim()
        While t.StartsWith("(") AndAlso t.EndsWith(")") AndAlso BalancedInner(t)
            t = t.Substring(1, t.Length - 2).Trim()
        End While
        Dim d As Double
        If Double.TryParse(t, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return "((" & t & "))"
        If t.StartsWith("N'", StringComparison.OrdinalIgnoreCase) OrElse t.StartsWith("'") Then Return "(" & t & ")"
        ' String literals inside an expression are lowercased too, and inner constants get no
        ' parentheses. So GETDATE()+1 gives (getdate()+1), where SQL Server stores (getdate()+(1))
        ' and keeps the literal's case.
        Return "(" & t.ToLowerInvariant() & ")"
    End Function

    Private Shared Function BalancedInner(t As String) As Boolean
        Dim depth = 0
        For i = 0 To t.Length - 1
            If t(i) = "("c Then depth += 1
            If t(i) = ")"c Then
                depth -= 1
                If depth = 0 AndAlso i < t.Length - 1 Then Return False
            End If
        Next
        Return True
    End Function
End Class
