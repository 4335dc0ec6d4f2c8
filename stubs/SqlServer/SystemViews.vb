' Stand-in for Microsoft SQL Server: the system views the program and scripts read (INFORMATION_SCHEMA.TABLES/
' COLUMNS/VIEWS/TABLE_CONSTRAINTS/KEY_COLUMN_USAGE, sys.tables/objects/columns/indexes/index_columns/
' schemas/databases, sysobjects, master..sysdatabases), computed from the catalog and the data folder.
Public Module SystemViews

    Private ReadOnly SysName As TsqlType = TsqlType.NVarChar(128)

    Private Function Ty(name As String, Optional len As Integer = 0) As TsqlType
        Return TsqlType.Create(name, If(len = 0, Nothing, New List(Of Integer) From {len}))
    End Function

    Public Function [Get](s As Session, parts As List(Of String)) As VirtualTable
        Dim name = parts.Last().ToLowerInvariant()
        Dim schema = If(parts.Count >= 2, parts(parts.Count - 2).ToLowerInvariant(), "")
        Dim db = If(parts.Count >= 3, parts(parts.Count - 3), "")
        If schema = "information_schema" Then
            ' Naming another database returns Nothing in this stub, whereas SQL Server answers
            ' INFORMATION_SCHEMA for the named database.
            If db <> "" AndAlso Not db.Equals(s.Database, StringComparison.OrdinalIgnoreCase) Then Return Nothing
            Select Case name
                Case "tables" : Return InfoTables(s)
                Case "columns" : Return InfoColumns(s)
                Case "views" : Return InfoViews(s)
                Case "table_constraints" : Return InfoTableConstraints(s)
                Case "key_column_usage" : Return InfoKeyColumnUsage(s)
            End Select
            Return Nothing
        End If
        ' a real table of that name wins over the old compatibility views
        If schema <> "sys" AndAlso s.Cat.Find(parts.Last()) IsNot Nothing Then Return Nothing
        If schema = "sys" OrElse schema = "" OrElse schema = "dbo" Then
            Select Case name
                Case "sysdatabases" : Return SysDatabases(s)
                Case "sysobjects" : Return SysObjects(s)
            End Select
        End If
        If schema <> "sys" Then Return Nothing
        ' Apart from sys.databases, a sys view qualified with another database's name gives
        ' Nothing here, where SQL Server would read that database's catalog.
        If db <> "" AndAlso Not db.Equals(s.Database, StringComparison.OrdinalIgnoreCase) AndAlso name <> "databases" Then Return Nothing
        Select Case name
            Case "tables" : Return SysObjectsView(s, "U")
            Case "views" : Return SysObjectsView(s, "V")
            Case "objects" : Return SysObjectsView(s, Nothing)
            Case "columns" : Return SysColumns(s)
            Case "indexes" : Return SysIndexes(s)
            Case "index_columns" : Return SysIndexColumns(s)
            Case "schemas" : Return SysSchemas()
            Case "databases" : Return Databases(s)
        End Select
        Return Nothing
    End Function

    Private Function Ordered(s As Session) As IEnumerable(Of TableDef)
        Return s.Cat.Tables.Values.OrderBy(Function(x) x.ObjectId)
    End Function

    Private Function InfoTables(s As Session) As VirtualTable
        Dim v As New VirtualTable With {.Name = "TABLES"}
        v.AddColumn("TABLE_CATALOG", SysName, True)
        v.AddColumn("TABLE_SCHEMA", SysName, True)
        v.AddColumn("TABLE_NAME", SysName)
        v.AddColumn("TABLE_TYPE", Ty("varchar", 10), True)
        For Each t In Ordered(s)
            ' TABLE_SCHEMA is always dbo in this stub, while SQL Server reports each table's own
            ' schema.
            v.Rows.Add(New Object() {s.Database, "dbo", t.Name, If(t.Kind = "V", "VIEW", "BASE TABLE")})
        Next
        Return v
    End Function

    Private Function InfoColumns(s As Session) As VirtualTable
        Dim v As New VirtualTable With {.Name = "COLUMNS"}
        v.AddColumn("TABLE_CATALOG", SysName, True)
        v.AddColumn("TABLE_SCHEMA", SysName, True)
        v.AddColumn("TABLE_NAME", SysName)
        v.AddColumn("COLUMN_NAME", SysName, True)
        v.AddColumn("ORDINAL_POSITION", TsqlType.Int, True)
        v.AddColumn("COLUMN_DEFAULT", TsqlType.NVarChar(4000), True)
        v.AddColumn("IS_NULLABLE", Ty("varchar", 3), True)
        v.AddColumn("DATA_TYPE", SysName, True)
        v.AddColumn("CHARACTER_MAXIMUM_LENGTH", TsqlType.Int, True)
        v.AddColumn("CHARACTER_OCTET_LENGTH", TsqlType.Int, True)
        v.AddColumn("NUMERIC_PRECISION", Ty("tinyint"), True)
        v.AddColumn("NUMERIC_PRECISION_RADIX", Ty("smallint"), True)
        v.AddColumn("NUMERIC_SCALE", TsqlType.Int, True)
        v.AddColumn("DATETIME_PRECISION", Ty("smallint"), True)
        v.AddColumn("CHARACTER_SET_NAME", SysName, True)
        v.AddColumn("COLLATION_NAME", SysName, True)
        For Each t In Ordered(s)
            For i = 0 To t.Columns.Count - 1
                Dim c = t.Columns(i)
                Dim ty = c.GetSqlType()
                Dim numeric = ty.IsNumeric
                Dim octet As Object = ty.CharMaxLength
                If octet IsNot Nothing AndAlso ty.IsUnicode AndAlso CInt(octet) > 0 Then octet = CInt(octet) * 2
                v.Rows.Add(New Object() {s.Database, "dbo", t.Name, c.Name, CLng(i + 1), c.DefaultDefinition, If(c.Nullable, "YES", "NO"), ty.Name,
                    ty.CharMaxLength, octet,
                    If(numeric, CType(CLng(ty.Precision), Object), Nothing), If(numeric, CType(If(ty.Name = "float" OrElse ty.Name = "real", 2L, 10L), Object), Nothing),
                    If(numeric AndAlso Not (ty.Name = "float" OrElse ty.Name = "real"), CType(CLng(ty.Scale), Object), Nothing),
                    If(ty.IsDateTime, CType(CLng(If(ty.Name = "date", 0, ty.Scale)), Object), Nothing),
                    If(ty.IsString, If(ty.IsUnicode, "UNICODE", "iso_1"), Nothing), If(ty.IsString, "SQL_Latin1_General_CP1_CI_AS", Nothing)})
            Next
        Next
        Return v
    End Function

    Private Function InfoViews(s As Session) As VirtualTable
        Dim v As New VirtualTable With {.Name = "VIEWS"}
        v.AddColumn("TABLE_CATALOG", SysName, True)
        v.AddColumn("TABLE_SCHEMA", SysName, True)
        v.AddColumn("TABLE_NAME", SysName)
        v.AddColumn("VIEW_DEFINITION", TsqlType.NVarChar(4000), True)
        v.AddColumn("CHECK_OPTION", Ty("varchar", 7), True)
        v.AddColumn("IS_UPDATABLE", Ty("varchar", 2), True)
        For Each t In Ordered(s).Where(Function(x) x.Kind = "V")
            ' CHECK_OPTION is fixed at NONE here, while SQL Server reports CASCADE for a view
            ' created WITH CHECK OPTION.
            v.Rows.Add(New Object() {s.Database, "dbo", t.Name, t.ViewDefinition, "NONE", "NO"})
        Next
        Return v
    End Function

    Private Function InfoTableConstraints(s As Session) As VirtualTable
        Dim v As New VirtualTable With {.Name = "TABLE_CONSTRAINTS"}
        v.AddColumn("CONSTRAINT_CATALOG", SysName, True)
        v.AddColumn("CONSTRAINT_SCHEMA", SysName, True)
        v.AddColumn("CONSTRAINT_NAME", SysName)
        v.AddColumn("TABLE_CATALOG", SysName, True)
        v.AddColumn("TABLE_SCHEMA", SysName, True)
        v.AddColumn("TABLE_NAME", SysName)
        v.AddColumn("CONSTRAINT_TYPE", Ty("varchar", 11), True)
        For Each t In Ordered(s)
            For Each k In t.Keys.Where(Function(x) x.Kind <> "IX")
                v.Rows.Add(New Object() {s.Database, "dbo", k.Name, s.Database, "dbo", t.Name, If(k.Kind = "PK", "PRIMARY KEY", "UNIQUE")})
            Next
            For Each f In t.ForeignKeys
                v.Rows.Add(New Object() {s.Database, "dbo", f.Name, s.Database, "dbo", t.Name, "FOREIGN KEY"})
            Next
            For Each c In t.Checks
                v.Rows.Add(New Object() {s.Database, "dbo", c.Name, s.Database, "dbo", t.Name, "CHECK"})
            Next
        Next
        Return v
    End Function

    Private Function InfoKeyColumnUsage(s As Session) As VirtualTable
        Dim v As New VirtualTable With {.Name = "KEY_COLUMN_USAGE"}
        v.AddColumn("CONSTRAINT_CATALOG", SysName, True)
        v.AddColumn("CONSTRAINT_SCHEMA", SysName, True)
        v.AddColumn("CONSTRAINT_NAME", SysName)
        v.AddColumn("TABLE_CATALOG", SysName, True)
        v.AddColumn("TABLE_SCHEMA", SysName, True)
        v.AddColumn("TABLE_NAME", SysName)
        v.AddColumn("COLUMN_NAME", SysName, True)
        v.AddColumn("ORDINAL_POSITION", TsqlType.Int)
        For Each t In Ordered(s)
            For Each k In t.Keys.Where(Function(x) x.Kind <> "IX")
                For i = 0 To k.Columns.Count - 1
                    v.Rows.Add(New Object() {s.Database, "dbo", k.Name, s.Database, "dbo", t.Name, k.Columns(i), CLng(i + 1)})
                Next
            Next
            For Each f In t.ForeignKeys
                For i = 0 To f.Columns.Count - 1
                    v.Rows.Add(New Object() {s.Database, "dbo", f.Name, s.Database, "dbo", t.Name, f.Columns(i), CLng(i + 1)})
                Next
            Next
        Next
        Return v
    End Function

    Private Function SysObjectsView(s As Session, kind As String) As VirtualTable
        Dim v As New VirtualTable With {.Name = "objects"}
        v.AddColumn("name", SysName)
        v.AddColumn("object_id", TsqlType.Int)
        v.AddColumn("principal_id", TsqlType.Int, True)
        v.AddColumn("schema_id", TsqlType.Int)
        v.AddColumn("parent_object_id", TsqlType.Int)
        v.AddColumn("type", Ty("char", 2), True)
        v.AddColumn("type_desc", TsqlType.NVarChar(60), True)
        v.AddColumn("create_date", TsqlType.DateTime)
        v.AddColumn("modify_date", TsqlType.DateTime)
        v.AddColumn("is_ms_shipped", TsqlType.Bit)
        For Each t In Ordered(s)
            If kind IsNot Nothing AndAlso t.Kind <> kind Then Continue For
            ' With no stored creation time, both dates fall back to the current time on every
            ' query, and modify_date never differs from create_date, unlike SQL Server, which
            ' records both.
            Dim created = If(t.CreateDate, TsqlType.FormatDate(Date.Now))
            v.Rows.Add(New Object() {t.Name, CLng(t.ObjectId), Nothing, 1L, 0L, If(t.Kind = "V", "V ", "U "), If(t.Kind = "V", "VIEW", "USER_TABLE"), created, created, 0L})
            If kind Is Nothing Then
                Dim n = 1
                For Each k In t.Keys.Where(Function(x) x.Kind <> "IX")
                    ' Constraint rows take the table's object_id plus a running count rather than
                    ' ids of their own as in SQL Server; e.g. table id 500 with a primary key and
                    ' one foreign key gives 501 and 502.
                    v.Rows.Add(New Object() {k.Name, CLng(t.ObjectId + n), Nothing, 1L, CLng(t.ObjectId), If(k.Kind = "PK", "PK", "UQ"), If(k.Kind = "PK", "PRIMARY_KEY_CONSTRAINT", "UNIQUE_CONSTRAINT"), created, created, 0L})
                    n += 1
                Next
                For Each c In t.Columns.Where(Function(x) x.DefaultName IsNot Nothing)
                    v.Rows.Add(New Object() {c.DefaultName, CLng(t.ObjectId + n), Nothing, 1L, CLng(t.ObjectId), "D ", "DEFAULT_CONSTRAINT", created, created, 0L})
                    n += 1
                Next
                For Each f In t.ForeignKeys
                    v.Rows.Add(New Object() {f.Name, CLng(t.ObjectId + n), Nothing, 1L, CLng(t.ObjectId), "F ", "FOREIGN_KEY_CONSTRAINT", created, created, 0L})
                    n += 1
                Next
                For Each c In t.Checks
                    v.Rows.Add(New Object() {c.Name, CLng(t.ObjectId + n), Nothing, 1L, CLng(t.ObjectId), "C ", "CHECK_CONSTRAINT", created, created, 0L})
                    n += 1
                Next
            End If
        Next
        Return v
    End Function

    Private Function SysObjects(s As Session) As VirtualTable
        Dim v As New VirtualTable With {.Name = "sysobjects"}
        v.AddColumn("name", SysName)
        v.AddColumn("id", TsqlType.Int)
        v.AddColumn("xtype", Ty("char", 2))
        v.AddColumn("uid", Ty("smallint"), True)
        v.AddColumn("parent_obj", TsqlType.Int)
        v.AddColumn("crdate", TsqlType.DateTime)
        v.AddColumn("type", Ty("char", 2), True)
        For Each r In SysObjectsView(s, Nothing).Rows
            v.Rows.Add(New Object() {r(0), r(1), r(5), 1L, r(4), r(7), r(5)})
        Next
        Return v
    End Function

    Private Function SysColumns(s As Session) As VirtualTable
        Dim v As New VirtualTable With {.Name = "columns"}
        v.AddColumn("object_id", TsqlType.Int)
        v.AddColumn("name", SysName, True)
        v.AddColumn("column_id", TsqlType.Int)
        v.AddColumn("system_type_id", Ty("tinyint"))
        v.AddColumn("user_type_id", TsqlType.Int)
        v.AddColumn("max_length", Ty("smallint"))
        v.AddColumn("precision", Ty("tinyint"))
        v.AddColumn("scale", Ty("tinyint"))
        v.AddColumn("collation_name", SysName, True)
        v.AddColumn("is_nullable", TsqlType.Bit, True)
        v.AddColumn("is_ansi_padded", TsqlType.Bit)
        v.AddColumn("is_rowguidcol", TsqlType.Bit)
        v.AddColumn("is_identity", TsqlType.Bit)
        v.AddColumn("is_computed", TsqlType.Bit)
        v.AddColumn("default_object_id", TsqlType.Int)
        For Each t In Ordered(s)
            For i = 0 To t.Columns.Count - 1
                Dim c = t.Columns(i)
                Dim ty = c.GetSqlType()
                Dim prec = If(ty.IsNumeric OrElse ty.IsDateTime, ty.Precision, 0)
                Dim sc = If(ty.IsExactDecimal OrElse ty.IsDateTime, ty.Scale, 0)
                ' default_object_id is always 0 here, even for a column with a named default,
                ' where SQL Server gives that default constraint's object_id; is_computed and
                ' is_rowguidcol are likewise fixed at 0.
                v.Rows.Add(New Object() {CLng(t.ObjectId), c.Name, CLng(i + 1), CLng(ty.SystemTypeId), CLng(ty.SystemTypeId), CLng(ty.MaxLengthBytes),
                    CLng(prec), CLng(sc), If(ty.IsString, "SQL_Latin1_General_CP1_CI_AS", Nothing), If(c.Nullable, 1L, 0L),
                    If(ty.IsString OrElse ty.IsBinary, 1L, 0L), 0L, If(c.Identity, 1L, 0L), 0L, 0L})
            Next
        Next
        Return v
    End Function

    Private Function SysIndexes(s As Session) As VirtualTable
        Dim v As New VirtualTable With {.Name = "indexes"}
        v.AddColumn("object_id", TsqlType.Int)
        v.AddColumn("name", SysName, True)
        v.AddColumn("index_id", TsqlType.Int)
        v.AddColumn("type", Ty("tinyint"))
        v.AddColumn("type_desc", TsqlType.NVarChar(60), True)
        v.AddColumn("is_unique", TsqlType.Bit, True)
        v.AddColumn("is_primary_key", TsqlType.Bit, True)
        v.AddColumn("is_unique_constraint", TsqlType.Bit, True)
        For Each t In Ordered(s).Where(Function(x) x.Kind = "U")
            For Each pair In t.IndexIds()
                Dim k = pair.Item2
                If k Is Nothing Then
                    v.Rows.Add(New Object() {CLng(t.ObjectId), Nothing, 0L, 0L, "HEAP", 0L, 0L, 0L})
                Else
                    Dim typ = If(pair.Item1 = 1, 1L, 2L)
                    v.Rows.Add(New Object() {CLng(t.ObjectId), k.Name, CLng(pair.Item1), typ, If(typ = 1, "CLUSTERED", "NONCLUSTERED"),
                        If(k.IsUnique, 1L, 0L), If(k.Kind = "PK", 1L, 0L), If(k.Kind = "UQ", 1L, 0L)})
                End If
            Next
        Next
        Return v
    End Function

    Private Function SysIndexColumns(s As Session) As VirtualTable
        Dim v As New VirtualTable With {.Name = "index_columns"}
        v.AddColumn("object_id", TsqlType.Int)
        v.AddColumn("index_id", TsqlType.Int)
        v.AddColumn("index_column_id", TsqlType.Int)
        v.AddColumn("column_id", TsqlType.Int)
        v.AddColumn("key_ordinal", Ty("tinyint"))
        v.AddColumn("is_descending_key", TsqlType.Bit, True)
        v.AddColumn("is_included_column", TsqlType.Bit, True)
        For Each t In Ordered(s).Where(Function(x) x.Kind = "U")
            For Each pair In t.IndexIds()
                If pair.Item2 Is Nothing Then Continue For
                For i = 0 To pair.Item2.Columns.Count - 1
                    v.Rows.Add(New Object() {CLng(t.ObjectId), CLng(pair.Item1), CLng(i + 1), CLng(t.ColumnIndex(pair.Item2.Columns(i)) + 1), CLng(i + 1), 0L, 0L})
                Next
            Next
        Next
        Return v
    End Function

    Private Function SysSchemas() As VirtualTable
        Dim v As New VirtualTable With {.Name = "schemas"}
        v.AddColumn("name", SysName)
        v.AddColumn("schema_id", TsqlType.Int)
        v.AddColumn("principal_id", TsqlType.Int, True)
        ' Only three schemas are listed, where SQL Server also lists guest and the fixed
        ' database-role schemas.
        v.Rows.Add(New Object() {"dbo", 1L, 1L})
        v.Rows.Add(New Object() {"INFORMATION_SCHEMA", 3L, 3L})
        v.Rows.Add(New Object() {"sys", 4L, 4L})
        Return v
    End Function

    Private Function SysDatabases(s As Session) As VirtualTable
        Dim v As New VirtualTable With {.Name = "sysdatabases"}
        v.AddColumn("name", SysName, True)
        v.AddColumn("dbid", Ty("smallint"), True)
        v.AddColumn("sid", Ty("varbinary", 85), True)
        v.AddColumn("mode", Ty("smallint"), True)
        v.AddColumn("status", TsqlType.Int, True)
        v.AddColumn("status2", TsqlType.Int, True)
        v.AddColumn("crdate", TsqlType.DateTime)
        v.AddColumn("reserved", TsqlType.DateTime)
        v.AddColumn("category", TsqlType.Int, True)
        v.AddColumn("cmptlevel", Ty("tinyint"))
        v.AddColumn("filename", TsqlType.NVarChar(260), True)
        v.AddColumn("version", Ty("smallint"), True)
        For Each d In s.Server.ListDatabases()
            v.Rows.Add(New Object() {d.Name, CLng(d.Id), New Byte() {1}, 0L, 65544L, 1090520064L, d.Created, New Date(1900, 1, 1), 0L, 150L, d.Path, 904L})
        Next
        Return v
    End Function

    Private Function Databases(s As Session) As VirtualTable
        Dim v As New VirtualTable With {.Name = "databases"}
        v.AddColumn("name", SysName)
        v.AddColumn("database_id", TsqlType.Int)
        v.AddColumn("create_date", TsqlType.DateTime)
        v.AddColumn("compatibility_level", Ty("tinyint"))
        v.AddColumn("collation_name", SysName, True)
        v.AddColumn("state", Ty("tinyint"), True)
        v.AddColumn("state_desc", TsqlType.NVarChar(60), True)
        For Each d In s.Server.ListDatabases()
            ' compatibility_level is fixed at 150 and state at ONLINE for every database, where
            ' SQL Server reports each database's own values.
            v.Rows.Add(New Object() {d.Name, CLng(d.Id), d.Created, 150L, "SQL_Latin1_General_CP1_CI_AS", 0L, "ONLINE"})
        Next
        Return v
    End Function
End Module
