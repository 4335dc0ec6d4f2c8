' Stand-in for Microsoft SQL Server: DDL (CREATE/ALTER/DROP TABLE, indexes, views, TRUNCATE). Each change
' is made to the catalog first; SQLite's table is then created or rebuilt from the catalog (ALTER TABLE
' copies the rows into a new table) inside a savepoint, so a failure leaves nothing half done.
Imports System.Globalization
Imports Microsoft.Data.Sqlite

''' <summary>
''' Carries out CREATE, ALTER and DROP for tables, indexes and views by editing a copy of the
''' catalog entry and then creating or rebuilding the SQLite object from it. Unlike SQL Server, it
''' resolves every object by the last part of its name, so schema and database qualifiers are
''' ignored. The SQLite table it builds carries no FOREIGN KEY clause.
''' </summary>
Public Module Ddl

    Private Function Q(n As String) As String
        Return Catalog.Q(n)
    End Function

    Private Function NewHex(len As Integer) As String
        Return Guid.NewGuid().ToString("N").Substring(0, len).ToUpperInvariant()
    End Function

    Private Function Left(s As String, n As Integer) As String
        Return If(s.Length <= n, s, s.Substring(0, n))
    End Function

    Private Function NowText() As String
        Return TsqlType.FormatDate(Date.Now)
    End Function

    ''' <summary>True when a table, view or constraint already has the name.</summary>
    Private Function NameInUse(s As Session, name As String, Optional ignore As TableDef = Nothing) As Boolean
        If s.Cat.Find(name) IsNot Nothing Then Return True
        For Each t In s.Cat.Tables.Values
            If t Is ignore Then Continue For
            If t.Keys.Any(Function(k) k.Kind <> "IX" AndAlso k.Name.Equals(name, StringComparison.OrdinalIgnoreCase)) Then Return True
            If t.Columns.Any(Function(c) c.DefaultName IsNot Nothing AndAlso c.DefaultName.Equals(name, StringComparison.OrdinalIgnoreCase)) Then Return True
            If t.Checks.Any(Function(c) c.Name.Equals(name, StringComparison.OrdinalIgnoreCase)) Then Return True
            If t.ForeignKeys.Any(Function(c) c.Name.Equals(name, StringComparison.OrdinalIgnoreCase)) Then Return True
        Next
        Return False
    End Function

    Private Sub CheckNewName(s As Session, td As TableDef, name As String)
        Dim inTable = td.Keys.Any(Function(k) k.Kind <> "IX" AndAlso k.Name.Equals(name, StringComparison.OrdinalIgnoreCase)) OrElse
            td.Columns.Any(Function(c) c.DefaultName IsNot Nothing AndAlso c.DefaultName.Equals(name, StringComparison.OrdinalIgnoreCase)) OrElse
            td.Checks.Any(Function(c) c.Name.Equals(name, StringComparison.OrdinalIgnoreCase))
        If inTable OrElse NameInUse(s, name, s.Cat.Find(td.Name)) Then
            Throw New TsqlException(2714, "There is already an object named '" & name & "' in the database.")
        End If
    End Sub

    ' ================= columns and constraints =================
    Private Function MakeColumn(s As Session, td As TableDef, cd As ColumnDefinition) As ColumnDef
        If td.FindColumn(cd.Name) IsNot Nothing Then
            Throw New TsqlException(2705, "Column names in each table must be unique. Column name '" & cd.Name & "' in table '" & td.Name & "' is specified more than once.")
        End If
        Dim c As New ColumnDef With {.Name = cd.Name}
        c.SetSqlType(cd.Type)
        If cd.Identity Then
            If td.IdentityColumn IsNot Nothing Then Throw New TsqlException(2744, "Multiple identity columns specified for table '" & td.Name & "'. Only one identity column per table is allowed.")
            Dim t = cd.Type
            If Not ((t.IsInteger AndAlso t.Name <> "bit") OrElse ((t.Name = "decimal" OrElse t.Name = "numeric") AndAlso t.Scale = 0)) Then
                Throw New TsqlException(2749, "Identity column '" & cd.Name & "' must be of data type int, bigint, smallint, tinyint, or decimal or numeric with a scale of 0, and constrained to be nonnullable.")
            End If
            If cd.Nullable = True Then Throw New TsqlException(8147, "Could not create IDENTITY attribute on nullable column '" & cd.Name & "', table '" & td.Name & "'.")
            If cd.Increment <> 1 Then Throw New TsqlException(40000, "IDENTITY increments other than 1 are not supported by this server.")
            c.Identity = True
            c.Seed = cd.Seed
            c.Increment = cd.Increment
        End If
        c.Nullable = If(cd.Nullable, Not (cd.PrimaryKey OrElse cd.Identity))
        If cd.PrimaryKey AndAlso c.Nullable Then Throw New TsqlException(8111, "Cannot define PRIMARY KEY constraint on nullable column in table '" & td.Name & "'.")
        If cd.DefaultExpr IsNot Nothing Then
            If c.Identity Then Throw New TsqlException(1754, "Defaults cannot be created on columns with an IDENTITY attribute. Table '" & td.Name & "', column '" & c.Name & "'.")
            SetDefault(s, td, c, cd.DefaultText, cd.DefaultName)
        End If
        Return c
    End Function

    Private Sub SetDefault(s As Session, td As TableDef, c As ColumnDef, text As String, name As String)
        c.DefaultSql = text
        c.DefaultDefinition = Catalog.DefaultDefinitionText(text)
        If name Is Nothing Then
            ' The suffix is taken from a new GUID, so it changes on every run, whereas SQL Server
            ' puts the constraint's object_id in hexadecimal there.
            name = "DF__" & Left(td.Name, 9) & "__" & Left(c.Name, 5) & "__" & NewHex(8)
        Else
            CheckNewName(s, td, name)
        End If
        c.DefaultName = name
        ' the default must translate (constants, GETDATE(), ...)
        Dim tr As New Translator(s)
        tr.DefaultSql(c)
    End Sub

    Private Sub AddColumnKeys(s As Session, td As TableDef, cd As ColumnDefinition)
        If cd.PrimaryKey Then
            AddKey(s, td, New ConstraintDefinition With {.Kind = "PRIMARY KEY", .Name = cd.PrimaryKeyName, .Clustered = cd.PrimaryKeyClustered, .Columns = New List(Of String) From {cd.Name}}, Nothing)
        End If
        If cd.Unique Then
            AddKey(s, td, New ConstraintDefinition With {.Kind = "UNIQUE", .Name = cd.UniqueName, .Columns = New List(Of String) From {cd.Name}}, Nothing)
        End If
        For Each ck In cd.Checks
            AddKey(s, td, New ConstraintDefinition With {.Kind = "CHECK", .Name = ck.Item1, .CheckText = ck.Item2}, Nothing)
        Next
    End Sub

    ''' <summary>Adds a table-level constraint. explicitNull: columns declared NULL in this CREATE TABLE
    ''' (Nothing for ALTER TABLE, where any nullable column is refused for a primary key).</summary>
    Private Sub AddKey(s As Session, td As TableDef, c As ConstraintDefinition, explicitNull As HashSet(Of String))
        Select Case c.Kind
            Case "PRIMARY KEY", "UNIQUE", "INDEX", "UNIQUE INDEX"
                Dim isPk = c.Kind = "PRIMARY KEY"
                If isPk AndAlso td.PrimaryKey IsNot Nothing Then
                    Throw New TsqlException(1779, "Table '" & td.Name & "' already has a primary key defined on it.")
                End If
                For Each col In c.Columns
                    Dim cd = td.FindColumn(col)
                    If cd Is Nothing Then Throw New TsqlException(1911, "Column name '" & col & "' does not exist in the target table or view.")
                    If isPk AndAlso cd.Nullable Then
                        If explicitNull Is Nothing OrElse explicitNull.Contains(cd.Name) Then
                            Throw New TsqlException(8111, "Cannot define PRIMARY KEY constraint on nullable column in table '" & td.Name & "'.")
                        End If
                        cd.Nullable = False
                    End If
                Next
                Dim k As New KeyDef With {.Kind = If(isPk, "PK", If(c.Kind = "UNIQUE", "UQ", "IX")), .IsUnique = c.Kind <> "INDEX"}
                k.Columns.AddRange(c.Columns.Select(Function(x) td.FindColumn(x).Name))
                Dim hasClustered = td.Keys.Any(Function(x) x.Clustered)
                k.Clustered = If(c.Clustered, isPk AndAlso Not hasClustered)
                If k.Clustered AndAlso hasClustered Then
                    Throw New TsqlException(1902, "Cannot create more than one clustered index on table '" & td.Name & "'. Drop the existing clustered index '" & td.Keys.First(Function(x) x.Clustered).Name & "' before creating another.")
                End If
                If c.Name Is Nothing Then
                    k.Name = If(isPk, "PK__", "UQ__") & Left(td.Name, 8) & "__" & NewHex(16)
                ElseIf k.Kind = "IX" Then
                    If td.Keys.Any(Function(x) x.Name.Equals(c.Name, StringComparison.OrdinalIgnoreCase)) Then
                        Throw New TsqlException(1913, "The operation failed because an index or statistics with name '" & c.Name & "' already exists on table '" & td.Name & "'.")
                    End If
                    k.Name = c.Name
                Else
                    CheckNewName(s, td, c.Name)
                    k.Name = c.Name
                End If
                td.Keys.Add(k)
            Case "FOREIGN KEY"
                ' Only the referenced table's existence is checked. SQL Server also refuses a
                ' foreign key whose referenced columns do not match a primary key or unique
                ' constraint of that table.
                If Not c.RefTable.Equals(td.Name, StringComparison.OrdinalIgnoreCase) AndAlso s.Cat.Find(c.RefTable) Is Nothing Then
                    Throw New TsqlException(1767, "Foreign key '" & If(c.Name, "") & "' references invalid table '" & c.RefTable & "'.")
                End If
                For Each col In c.Columns
                    If td.FindColumn(col) Is Nothing Then Throw New TsqlException(1769, "Foreign key '" & If(c.Name, "") & "' references invalid column '" & col & "' in referencing table '" & td.Name & "'.")
                Next
                Dim name = If(c.Name, "FK__" & Left(td.Name, 8) & "__" & NewHex(16))
                If c.Name IsNot Nothing Then CheckNewName(s, td, name)
                td.ForeignKeys.Add(New ForeignKeyDef With {.Name = name, .Columns = c.Columns, .RefTable = c.RefTable, .RefColumns = c.RefColumns})
            Case "CHECK"
                Dim name = If(c.Name, "CK__" & Left(td.Name, 8) & "__" & NewHex(8))
                If c.Name IsNot Nothing Then CheckNewName(s, td, name)
                td.Checks.Add(New CheckDef With {.Name = name, .Definition = c.CheckText})
            Case "DEFAULT"
                Dim col = td.FindColumn(c.ForColumn)
                If col Is Nothing Then Throw New TsqlException(1752, "Column '" & c.ForColumn & "' in table '" & td.Name & "' is invalid for creating a default constraint.")
                If col.DefaultSql IsNot Nothing Then Throw New TsqlException(1781, "Column already has a DEFAULT bound to it.")
                If col.Identity Then Throw New TsqlException(1754, "Defaults cannot be created on columns with an IDENTITY attribute. Table '" & td.Name & "', column '" & col.Name & "'.")
                SetDefault(s, td, col, c.DefaultText, c.Name)
        End Select
    End Sub

    ' ================= SQLite DDL =================
    Private Function BuildDdl(s As Session, td As TableDef, sqliteName As String) As String
        Dim tr As New Translator(s)
        Dim ddl = Catalog.SqliteDdl(td, sqliteName, Function(c) tr.DefaultSql(c))
        If td.Checks.Count = 0 Then Return ddl
        Dim scope As New Scope(Nothing)
        Dim si As New SourceInfo With {.Name = "", .TableName = td.Name}
        For Each c In td.Columns
            si.Columns.Add(New BoundColumn With {.Name = c.Name, .Type = c.GetSqlType(), .Nullable = c.Nullable})
        Next
        scope.Sources.Add(si)
        Dim checks As New List(Of String)
        For Each ck In td.Checks
            Dim e = New TsqlParser(ck.Definition).ParseExpr()
            checks.Add("CONSTRAINT " & Q(ck.Name) & " CHECK (" & tr.Emit(e, scope).Sql & ")")
        Next
        If tr.Parameters.Count > 0 Then Throw New TsqlException(40000, "CHECK constraints with variables are not supported.")
        Return ddl.Substring(0, ddl.Length - 1) & ", " & String.Join(", ", checks) & ")"
    End Function

    Private Function HasSequenceTable(cn As SqliteConnection) As Boolean
        Using cmd = cn.CreateCommand()
            cmd.CommandText = "SELECT count(*) FROM sqlite_master WHERE name = 'sqlite_sequence'"
            Return Convert.ToInt64(cmd.ExecuteScalar()) > 0
        End Using
    End Function

    Private Sub SetSequence(cn As SqliteConnection, table As String, seq As Long)
        If Not HasSequenceTable(cn) Then Return
        Using cmd = cn.CreateCommand()
            cmd.CommandText = "DELETE FROM sqlite_sequence WHERE name = @n"
            cmd.Parameters.AddWithValue("@n", table)
            cmd.ExecuteNonQuery()
            cmd.CommandText = "INSERT INTO sqlite_sequence (name, seq) VALUES (@n, @s)"
            cmd.Parameters.AddWithValue("@s", seq)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Function GetSequence(cn As SqliteConnection, table As String) As Long?
        If Not HasSequenceTable(cn) Then Return Nothing
        Using cmd = cn.CreateCommand()
            cmd.CommandText = "SELECT seq FROM sqlite_sequence WHERE name = @n"
            cmd.Parameters.AddWithValue("@n", table)
            Dim v = cmd.ExecuteScalar()
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
            Return Convert.ToInt64(v)
        End Using
    End Function

    ''' <summary>Runs work inside a savepoint: all or nothing.</summary>
    Private Sub Atomically(s As Session, work As Action)
        Dim cn = s.Connection
        Catalog.Exec(cn, "SAVEPOINT __ddl")
        Try
            work()
            Catalog.Exec(cn, "RELEASE __ddl")
        Catch
            Try
                Catalog.Exec(cn, "ROLLBACK TO __ddl")
                Catalog.Exec(cn, "RELEASE __ddl")
            Catch ex2 As SqliteException
            End Try
            s.Cat = Nothing
            s.RefreshCatalog()
            Throw
        End Try
        s.RefreshCatalog()
    End Sub

    Private Function RowCount(s As Session, table As String) As Long
        Return Convert.ToInt64(s.RunScalar("SELECT count(*) FROM " & Q(table)))
    End Function

    ' ================= CREATE TABLE =================
    Public Sub CreateTable(s As Session, st As CreateTableStatement)
        Dim name = st.Table.Last()
        If name.StartsWith("#") Then Throw New TsqlException(40000, "Temporary tables are not supported by this server.")
        If name.StartsWith("__", StringComparison.Ordinal) OrElse name.StartsWith("sqlite_", StringComparison.OrdinalIgnoreCase) Then
            Throw New TsqlException(40000, "Table names starting with '__' or 'sqlite_' are reserved by this server.")
        End If
        If NameInUse(s, name) Then Throw New TsqlException(2714, "There is already an object named '" & name & "' in the database.")
        If st.Columns.Count = 0 Then Throw New TsqlException(4923, "A table must have at least one data column.")
        Dim td As New TableDef With {.Name = name, .Kind = "U", .CreateDate = NowText()}
        Dim explicitNull As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each cd In st.Columns
            td.Columns.Add(MakeColumn(s, td, cd))
            If cd.Nullable = True Then explicitNull.Add(cd.Name)
        Next
        For Each cd In st.Columns
            AddColumnKeys(s, td, cd)
        Next
        For Each c In st.Constraints
            AddKey(s, td, c, explicitNull)
        Next
        Atomically(s, Sub()
                          td.ObjectId = Catalog.NextObjectId(s.Connection)
                          Catalog.Exec(s.Connection, BuildDdl(s, td, td.Name))
                          Dim idc = td.IdentityColumn
                          If idc IsNot Nothing AndAlso idc.Seed <> 1 Then SetSequence(s.Connection, td.Name, idc.Seed - 1)
                          For Each k In td.Keys.Where(Function(x) x.Kind = "IX")
                              Catalog.Exec(s.Connection, Catalog.SqliteIndexDdl(td, k))
                          Next
                          Catalog.Save(s.Connection, td)
                      End Sub)
    End Sub

    ' ================= ALTER TABLE =================
    Public Sub AlterTable(s As Session, st As AlterTableStatement)
        Dim td = s.Cat.Find(st.Table.Last())
        If td Is Nothing OrElse td.Kind <> "U" Then
            Throw New TsqlException(4902, "Cannot find the object """ & String.Join(".", st.Table) & """ because it does not exist or you do not have permissions.")
        End If
        Dim nd = td.Clone()
        Dim copy As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each c In nd.Columns
            copy(c.Name) = Q(c.Name)
        Next
        Dim tr As New Translator(s)
        Select Case st.Action
            Case "ADD"
                Dim rows = RowCount(s, td.Name)
                For Each cd In st.AddColumns
                    Dim c = MakeColumn(s, nd, cd)
                    nd.Columns.Add(c)
                    If c.Identity Then
                        copy(c.Name) = "NULL"
                    ElseIf Not c.Nullable Then
                        If c.DefaultSql IsNot Nothing Then
                            copy(c.Name) = tr.DefaultSql(c)
                        ElseIf rows > 0 Then
                            Throw New TsqlException(4901, "ALTER TABLE only allows columns to be added that can contain nulls, or have a DEFAULT definition specified, or the column being added is an identity or timestamp column, or alternatively if none of the previous conditions are satisfied the table must be empty to allow addition of this column. Column '" & c.Name & "' cannot be added to non-empty table '" & td.Name & "' because it does not satisfy these conditions.")
                        Else
                            copy(c.Name) = "NULL"
                        End If
                    Else
                        copy(c.Name) = "NULL"
                    End If
                    AddColumnKeys(s, nd, cd)
                Next
                For Each c In st.AddConstraints
                    AddKey(s, nd, c, Nothing)
                Next
            Case "ALTER COLUMN"
                Dim cd = st.AlterColumn
                Dim c = nd.FindColumn(cd.Name)
                If c Is Nothing Then Throw New TsqlException(4924, "ALTER TABLE ALTER COLUMN failed because column '" & cd.Name & "' does not exist in table '" & td.Name & "'.")
                Dim newNullable = If(c.Identity, False, If(cd.Nullable, True))
                Dim typeChanged = cd.Type.ToSql() <> c.GetSqlType().ToSql()
                If typeChanged OrElse (newNullable AndAlso Not c.Nullable) Then
                    Dim dep = nd.Keys.FirstOrDefault(Function(k) k.Columns.Contains(c.Name, StringComparer.OrdinalIgnoreCase))
                    If dep IsNot Nothing Then Throw New TsqlException(5074, "The object '" & dep.Name & "' is dependent on column '" & c.Name & "'.")
                End If
                If typeChanged AndAlso c.DefaultName IsNot Nothing Then Throw New TsqlException(5074, "The object '" & c.DefaultName & "' is dependent on column '" & c.Name & "'.")
                If c.Identity AndAlso Not (cd.Type.IsInteger AndAlso cd.Type.Name <> "bit") Then
                    Throw New TsqlException(2749, "Identity column '" & c.Name & "' must be of data type int, bigint, smallint, tinyint, or decimal or numeric with a scale of 0, and constrained to be nonnullable.")
                End If
                c.SetSqlType(cd.Type)
                c.Nullable = newNullable
                If Not newNullable AndAlso Convert.ToInt64(s.RunScalar("SELECT count(*) FROM " & Q(td.Name) & " WHERE " & Q(c.Name) & " IS NULL")) > 0 Then
                    Throw New TsqlException(515, "Cannot insert the value NULL into column '" & c.Name & "', table '" & s.Database & ".dbo." & td.Name & "'; column does not allow nulls. UPDATE fails.")
                End If
                copy(c.Name) = tr.StoreSql(Q(c.Name), c)
            Case "DROP COLUMN"
                For Each n In st.DropNames
                    Dim c = nd.FindColumn(n)
                    If c Is Nothing Then
                        If st.IfExists Then Continue For
                        Throw New TsqlException(4924, "ALTER TABLE DROP COLUMN failed because column '" & n & "' does not exist in table '" & td.Name & "'.")
                    End If
                    ' Only a default or a primary, unique or index key blocks the drop, while SQL
                    ' Server also refuses to drop a column used by a CHECK constraint or a foreign
                    ' key.
                    If c.DefaultName IsNot Nothing Then Throw New TsqlException(5074, "The object '" & c.DefaultName & "' is dependent on column '" & c.Name & "'.")
                    Dim dep = nd.Keys.FirstOrDefault(Function(k) k.Columns.Contains(c.Name, StringComparer.OrdinalIgnoreCase))
                    If dep IsNot Nothing Then Throw New TsqlException(5074, "The object '" & dep.Name & "' is dependent on column '" & c.Name & "'.")
                    If nd.Columns.Count = 1 Then Throw New TsqlException(4923, "ALTER TABLE DROP COLUMN failed because '" & c.Name & "' is the only data column in table '" & td.Name & "'. A table must have at least one data column.")
                    nd.Columns.Remove(c)
                    copy.Remove(c.Name)
                Next
            Case "DROP CONSTRAINT"
                For Each n In st.DropNames
                    Dim found = False
                    Dim k = nd.Keys.FirstOrDefault(Function(x) x.Kind <> "IX" AndAlso x.Name.Equals(n, StringComparison.OrdinalIgnoreCase))
                    If k IsNot Nothing Then nd.Keys.Remove(k) : found = True
                    For Each c In nd.Columns
                        If c.DefaultName IsNot Nothing AndAlso c.DefaultName.Equals(n, StringComparison.OrdinalIgnoreCase) Then
                            c.DefaultName = Nothing : c.DefaultSql = Nothing : c.DefaultDefinition = Nothing : found = True
                        End If
                    Next
                    found = nd.Checks.RemoveAll(Function(x) x.Name.Equals(n, StringComparison.OrdinalIgnoreCase)) > 0 OrElse found
                    found = nd.ForeignKeys.RemoveAll(Function(x) x.Name.Equals(n, StringComparison.OrdinalIgnoreCase)) > 0 OrElse found
                    If Not found AndAlso Not st.IfExists Then Throw New TsqlException(3728, "'" & n & "' is not a constraint.")
                Next
            Case "NOCHECK"
                ' NOCHECK is accepted and ignored, so nothing in the catalog or in SQLite changes.
                ' SQL Server marks the named constraints as disabled and stops checking them.
                Return
        End Select
        Rebuild(s, td, nd, copy)
    End Sub

    ''' <summary>Builds the table anew from the changed definition and copies the rows over.</summary>
    Private Sub Rebuild(s As Session, old As TableDef, nd As TableDef, copy As Dictionary(Of String, String))
        Dim cn = s.Connection
        Dim tmp = "__rebuild_" & old.Name
        Try
            Atomically(s, Sub()
                              Catalog.Exec(cn, BuildDdl(s, nd, tmp))
                              Dim cols = nd.Columns.Select(Function(c) Q(c.Name))
                              Dim exprs = nd.Columns.Select(Function(c) copy(c.Name))
                              Using cmd = cn.CreateCommand()
                                  cmd.CommandText = "INSERT INTO " & Q(tmp) & " (" & String.Join(", ", cols) & ") SELECT " & String.Join(", ", exprs) & " FROM " & Q(old.Name)
                                  cmd.ExecuteNonQuery()
                              End Using
                              Dim seq = GetSequence(cn, old.Name)
                              Catalog.Exec(cn, "DROP TABLE " & Q(old.Name))
                              Catalog.Exec(cn, "ALTER TABLE " & Q(tmp) & " RENAME TO " & Q(nd.Name))
                              If HasSequenceTable(cn) Then
                                  Using cmd = cn.CreateCommand()
                                      cmd.CommandText = "DELETE FROM sqlite_sequence WHERE name = @t"
                                      cmd.Parameters.AddWithValue("@t", tmp)
                                      cmd.ExecuteNonQuery()
                                  End Using
                              End If
                              Dim idc = nd.IdentityColumn
                              If idc IsNot Nothing Then
                                  Dim maxId = s.RunScalar("SELECT max(" & Q(idc.Name) & ") FROM " & Q(nd.Name))
                                  Dim v = Math.Max(If(seq, idc.Seed - 1), If(maxId Is Nothing, 0L, Convert.ToInt64(maxId)))
                                  SetSequence(cn, nd.Name, v)
                              End If
                              For Each k In nd.Keys.Where(Function(x) x.Kind = "IX")
                                  Catalog.Exec(cn, Catalog.SqliteIndexDdl(nd, k))
                              Next
                              Catalog.Save(cn, nd)
                          End Sub)
        Catch ex As SqliteException When ex.Message.Contains("UNIQUE constraint failed")
            Dim k = nd.Keys.FirstOrDefault(Function(x) x.IsUnique AndAlso Not old.Keys.Any(Function(o) o.Name = x.Name))
            Throw New TsqlException(1505, "The CREATE UNIQUE INDEX statement terminated because a duplicate key was found for the object name 'dbo." & nd.Name & "' and the index name '" & If(k Is Nothing, "?", k.Name) & "'.")
        End Try
    End Sub

    ' ================= DROP / TRUNCATE =================
    Public Sub DropTable(s As Session, parts As List(Of String), kind As String, ifExists As Boolean)
        Dim td = s.Cat.Find(parts.Last())
        If td Is Nothing Then
            If ifExists Then Return
            Throw New TsqlException(3701, "Cannot drop the " & kind.ToLowerInvariant() & " '" & String.Join(".", parts) & "', because it does not exist or you do not have permission.", 11)
        End If
        If kind = "VIEW" AndAlso td.Kind <> "V" Then Throw New TsqlException(3705, "Cannot use DROP VIEW with '" & td.Name & "' because '" & td.Name & "' is a table. Use DROP TABLE.")
        If kind = "TABLE" AndAlso td.Kind <> "U" Then Throw New TsqlException(3705, "Cannot use DROP TABLE with '" & td.Name & "' because '" & td.Name & "' is a view. Use DROP VIEW.")
        ' No foreign key pointing at this table is looked for, whereas SQL Server refuses to drop
        ' a table that a foreign key refers to.
        Atomically(s, Sub()
                          Catalog.Exec(s.Connection, "DROP " & If(td.Kind = "V", "VIEW ", "TABLE ") & Q(td.Name))
                          If HasSequenceTable(s.Connection) Then
                              Using cmd = s.Connection.CreateCommand()
                                  cmd.CommandText = "DELETE FROM sqlite_sequence WHERE name = @t"
                                  cmd.Parameters.AddWithValue("@t", td.Name)
                                  cmd.ExecuteNonQuery()
                              End Using
                          End If
                          Catalog.Remove(s.Connection, td.Name)
                      End Sub)
    End Sub

    Public Sub Truncate(s As Session, parts As List(Of String))
        Dim td = s.Cat.Find(parts.Last())
        If td Is Nothing OrElse td.Kind <> "U" Then
            Throw New TsqlException(4701, "Cannot find the object """ & String.Join(".", parts) & """ because it does not exist or you do not have permissions.")
        End If
        ' Foreign keys that reference this table are not looked at, while SQL Server refuses
        ' TRUNCATE TABLE on a table referenced by a foreign key.
        Atomically(s, Sub()
                          Catalog.Exec(s.Connection, "DELETE FROM " & Q(td.Name))
                          Dim idc = td.IdentityColumn
                          If idc IsNot Nothing Then SetSequence(s.Connection, td.Name, idc.Seed - 1)
                          ' the catalog row is rewritten so the schema version moves on (other sessions notice)
                          Catalog.Save(s.Connection, td)
                      End Sub)
    End Sub

    ' ================= indexes =================
    Public Sub CreateIndex(s As Session, st As CreateIndexStatement)
        Dim td = s.Cat.Find(st.Table.Last())
        If td Is Nothing OrElse td.Kind <> "U" Then Throw New TsqlException(1088, "Cannot find the object """ & String.Join(".", st.Table) & """ because it does not exist or you do not have permissions.")
        Dim nd = td.Clone()
        AddKey(s, nd, New ConstraintDefinition With {.Kind = If(st.Unique, "UNIQUE INDEX", "INDEX"), .Name = st.Name, .Columns = st.Columns, .Clustered = st.Clustered}, Nothing)
        Dim k = nd.Keys.Last()
        Try
            Atomically(s, Sub()
                              ' A clustered index is created as an ordinary SQLite index; only the
                              ' catalog flag, and so index_id 1, sets it apart. In SQL Server, the
                              ' table's rows are stored in that index's order.
                              Catalog.Exec(s.Connection, Catalog.SqliteIndexDdl(nd, k))
                              Catalog.Save(s.Connection, nd)
                          End Sub)
        Catch ex As SqliteException When ex.Message.Contains("UNIQUE constraint failed")
            Throw New TsqlException(1505, "The CREATE UNIQUE INDEX statement terminated because a duplicate key was found for the object name 'dbo." & td.Name & "' and the index name '" & k.Name & "'.")
        End Try
    End Sub

    Public Sub DropIndex(s As Session, parts As List(Of String), tableParts As List(Of String), ifExists As Boolean)
        Dim tableName = If(tableParts IsNot Nothing, tableParts.Last(), If(parts.Count >= 2, parts(parts.Count - 2), Nothing))
        Dim indexName = parts.Last()
        Dim td = s.Cat.Find(tableName)
        Dim k = If(td Is Nothing, Nothing, td.Keys.FirstOrDefault(Function(x) x.Name.Equals(indexName, StringComparison.OrdinalIgnoreCase)))
        If k Is Nothing Then
            If ifExists Then Return
            Throw New TsqlException(3701, "Cannot drop the index '" & If(tableName, "") & "." & indexName & "', because it does not exist or you do not have permission.", 11)
        End If
        If k.Kind <> "IX" Then Throw New TsqlException(3723, "An explicit DROP INDEX is not allowed on index '" & td.Name & "." & k.Name & "'. It is being used for " & If(k.Kind = "PK", "PRIMARY KEY", "UNIQUE KEY") & " constraint enforcement.")
        Dim nd = td.Clone()
        nd.Keys.RemoveAll(Function(x) x.Name.Equals(indexName, StringComparison.OrdinalIgnoreCase))
        Atomically(s, Sub()
                          Catalog.Exec(s.Connection, "DROP INDEX " & Q(td.Name & "$" & k.Name))
                          Catalog.Save(s.Connection, nd)
                      End Sub)
    End Sub

    ' ================= views =================
    Public Sub CreateView(s As Session, st As CreateViewStatement)
        Dim name = st.Name.Last()
        If NameInUse(s, name) Then Throw New TsqlException(2714, "There is already an object named '" & name & "' in the database.")
        Dim tr As New Translator(s)
        Dim cols As New List(Of BoundColumn)
        Dim sql = tr.TranslateQuery(st.Query, Nothing, cols)
        If tr.Parameters.Count > 0 Then Throw New TsqlException(40000, "Views that use variables or session values are not supported by this server.")
        If st.ColumnNames IsNot Nothing Then
            If st.ColumnNames.Count <> cols.Count Then Throw New TsqlException(8159, "'" & name & "' has fewer columns than were specified in the column list.")
            For i = 0 To cols.Count - 1
                cols(i).Name = st.ColumnNames(i)
            Next
        End If
        Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For i = 0 To cols.Count - 1
            If String.IsNullOrEmpty(cols(i).Name) Then Throw New TsqlException(4511, "Create View or Function failed because no column name was specified for column " & (i + 1) & ".")
            If Not seen.Add(cols(i).Name) Then Throw New TsqlException(4506, "Column names in each view or function must be unique. Column name '" & cols(i).Name & "' in view or function '" & name & "' is specified more than once.")
        Next
        ' The stored text is rebuilt from CREATE VIEW, the bare name and the query text, so a
        ' schema prefix or column list given in the statement is not kept. SQL Server keeps the
        ' statement as written.
        Dim td As New TableDef With {.Name = name, .Kind = "V", .CreateDate = NowText(), .ViewDefinition = "CREATE VIEW " & name & " AS " & st.Text}
        For Each c In cols
            ' A column whose type the translator did not settle is catalogued as nvarchar(4000),
            ' whereas SQL Server always gives a view column the type of its expression.
            Dim t = If(c.Type, TsqlType.NVarChar(4000))
            Dim cd As New ColumnDef With {.Name = c.Name, .Nullable = c.Nullable}
            cd.SetSqlType(t)
            td.Columns.Add(cd)
        Next
        Atomically(s, Sub()
                          td.ObjectId = Catalog.NextObjectId(s.Connection)
                          Catalog.Exec(s.Connection, "CREATE VIEW " & Q(name) & " (" & String.Join(", ", cols.Select(Function(c) Q(c.Name))) & ") AS " & sql)
                          Catalog.Save(s.Connection, td)
                      End Sub)
    End Sub
End Module
