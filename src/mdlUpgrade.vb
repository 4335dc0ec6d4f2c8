' Brings a SQL Server database up to a declared schema by comparing a stored version number with a
' list of versioned upgrade steps. DoUpgradeDatabase reads the current version through SQL
' supplied by the caller, sorts the UpgradeVersion entries in ascending order, applies the
' UpgradeTable and UpgradeProc entries of each newer version, and then records that version. Table
' entries are checked against the live catalog. Missing tables are created, missing columns are
' added, and columns whose type, size, nullability, identity or key differ are altered.
' UpgradeRecord entries then insert or update rows. All work shares one open connection, and the
' module's only transaction wraps the version write.
Imports System.Data.SqlClient

''' <summary>
''' Upgrade Database
''' </summary>
Public Module mdlUpgrade
    ''' <summary>
    ''' Runs every UpgradeVersion newer than the stored one, in ascending order. For example, with a
    ''' stored version of 1.1 and declared versions 2.0, 1.0 and 1.2, it skips 1.0, then applies and
    ''' records 1.2, then applies and records 2.0.
    ''' </summary>
    Public Sub DoUpgradeDatabase(ByVal strConnectionString As String, ByVal udDatabase As UpgradeDatabase)
        Using scConnection As New SqlConnection(strConnectionString)
            scConnection.Open()

            Dim vCurrentVersion As Version
            Try
                ' Error 208 is SQL Server's invalid object name, so a missing version table is
                ' treated as version 0.0.0.0. Any other SqlException propagates.
                vCurrentVersion = GetDatabaseVersion(scConnection, udDatabase)
            Catch e As SqlException When e.Number = 208
                ' The version table does not exist yet, so the database is new.
                vCurrentVersion = New Version(0, 0, 0, 0)
            End Try
            ' Sorting matters because the caller may list versions in any order, and each step
            ' assumes the schema that earlier steps left behind.
            For Each vItem In (From item In udDatabase.Versions Select item Order By item.Version)
                If vItem.Version > vCurrentVersion Then
                    ApplyUpgradeUpgrade(scConnection, vItem)
                    vCurrentVersion = vItem.Version
                    ' The version is written after each step rather than once at the end. If a
                    ' later step throws, the next run resumes after the last version that
                    ' completed.
                    SetDatabaseVersion(scConnection, udDatabase, vCurrentVersion)
                End If
            Next

            scConnection.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Runs SelectVersionSql and parses its first column as a System.Version. No row, or a NULL
    ''' value, both count as 0.0.0.0. Text that is not a valid version string makes the Version
    ''' constructor throw.
    ''' </summary>
    Private Function GetDatabaseVersion(ByVal scConnection As SqlConnection, ByVal udDatabase As UpgradeDatabase) As Version
        Using scCommand As New SqlCommand(udDatabase.SelectVersionSql, scConnection)
            Dim oVersion As Object

            oVersion = scCommand.ExecuteScalar
            'Check if we dodn't receive nothing or a DBNull
            If oVersion Is Nothing OrElse TypeOf oVersion Is DBNull Then
                Return New Version(0, 0, 0, 0)
            Else
                ' The stored text is whatever SetDatabaseVersion wrote with Version.ToString. A
                ' version declared as "1.2" therefore round-trips as two components and compares
                ' equal to its UpgradeVersion again.
                Return New Version(CStr(oVersion))
            End If
        End Using
    End Function
    Private Sub SetDatabaseVersion(ByVal scConnection As SqlConnection, ByVal udDatabase As UpgradeDatabase, ByVal vVersion As Version)
        Dim iResult As Integer

        Using scTransaction As SqlTransaction = scConnection.BeginTransaction
            ' The transaction is passed to each command because SqlClient rejects commands on a
            ' connection with a pending local transaction unless they are enlisted in it.
            Using scCommand As New SqlCommand(udDatabase.UpdateVersionSql, scConnection, scTransaction)
                'Try to update
                scCommand.Parameters.AddWithValue("@Value", vVersion.ToString)
                iResult = scCommand.ExecuteNonQuery
            End Using
            ' Zero affected rows means no version row exists yet, as on the first run after the
            ' version table is created.
            If iResult = 0 Then
                'We did nothing cos the value doesn't exist yet => Insert
                Using scCommand As New SqlCommand(udDatabase.InsertVersionSql, scConnection, scTransaction)
                    scCommand.Parameters.AddWithValue("@Value", vVersion.ToString)
                    iResult = scCommand.ExecuteNonQuery
                End Using
            End If
            scTransaction.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Applies one version's entries in their declared order. For a table entry, the schema changes
    ''' from its UpgradeField entries run first, and its UpgradeRecord entries run afterwards, so
    ''' any column a record writes to already exists. Entries of other types are ignored.
    ''' </summary>
    Private Sub ApplyUpgradeUpgrade(ByVal scConnection As SqlConnection, ByVal uvVersion As UpgradeVersion)
        ' The table list is read once per version, before any of that version's entries run.
        Dim strTables As List(Of String) = GetListOfTables(scConnection)
        Dim dtColumnDef As DataTable
        Dim drColumn() As DataRow
        For Each uvUpgrade In uvVersion.Upgrades
            If TypeOf uvUpgrade Is UpgradeTable Then
                Dim utTable As UpgradeTable = CType(uvUpgrade, UpgradeTable)
                ' List.Contains compares names exactly, including case, against names without a
                ' schema prefix.
                If strTables.Contains(utTable.TableName) Then
                    dtColumnDef = GetTableDescription(scConnection, utTable.TableName)
                    For Each uetTable In utTable.Upgrades
                        If TypeOf uetTable Is UpgradeField Then
                            Dim ufField As UpgradeField = CType(uetTable, UpgradeField)
                            ' The catalog rows come from GetTableDescription, whose name column is
                            ' matched here against the field name.
                            drColumn = dtColumnDef.Select("name = '" & ufField.FieldName & "'")
                            If Not drColumn Is Nothing AndAlso drColumn.Length > 0 Then
                                'Column exists
                                If Not ufField.CompareColumn(drColumn(0)) Then
                                    AlterTableField(scConnection, utTable.TableName, ufField)
                                End If
                            Else
                                AddTableField(scConnection, utTable.TableName, ufField)
                            End If
                        End If
                    Next
                Else
                    'Table doesn't exists
                    AddTable(scConnection, utTable)
                End If
                For Each ueTable In utTable.Upgrades
                    If TypeOf ueTable Is UpgradeRecord Then
                        AlterTableValue(scConnection, utTable.TableName, CType(ueTable, UpgradeRecord))
                    End If
                Next
            ElseIf TypeOf uvUpgrade Is UpgradeProc Then
                ' The delegate receives the same open connection and can run any code the version
                ' needs beyond table and column changes.
                CType(uvUpgrade, UpgradeProc).Run(scConnection)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the bare names of all tables and views visible through INFORMATION_SCHEMA.TABLES,
    ''' across every schema.
    ''' </summary>
    Private Function GetListOfTables(ByVal scConnection As SqlConnection) As List(Of String)
        Dim strTable As New List(Of String)
        Dim strSql As String = "SELECT table_name FROM INFORMATION_SCHEMA.TABLES"
        Dim drReader As SqlDataReader

        Using scCommand As New SqlCommand(strSql, scConnection)
            drReader = scCommand.ExecuteReader
            While drReader.Read
                strTable.Add(CStr(drReader(0)))
            End While
            drReader.Close()
        End Using
        Return strTable
    End Function
    ''' <summary>
    ''' Returns one row per column of the named table. Its columns are name, precision, scale, size,
    ''' is_nullable, is_identity, is_primary_key, datatype and default, which CompareColumn reads by
    ''' name. The size column holds CHARACTER_MAXIMUM_LENGTH, which is -1 for MAX and NULL for
    ''' non-character types. The left join to primary-key index columns, wrapped in ISNULL, makes
    ''' is_primary_key 0 rather than NULL for columns outside the key.
    ''' </summary>
    Private Function GetTableDescription(ByVal scConnection As SqlConnection, ByVal strTableName As String) As DataTable
        Dim strSql As String = "SELECT c.[name], c.[precision], c.[scale], isc.[CHARACTER_MAXIMUM_LENGTH] AS size, c.[is_nullable], c.[is_identity], ISNULL(i.[is_primary_key], 0) AS is_primary_key, isc.[DATA_TYPE] AS datatype, isc.[COLUMN_DEFAULT] AS [default] " & _
                               "FROM sys.columns c " & _
                               "INNER JOIN INFORMATION_SCHEMA.COLUMNS isc ON isc.[TABLE_NAME] = @TableName AND isc.[COLUMN_NAME] = c.[name] " & _
                               "LEFT JOIN (SELECT ic.[object_id], ic.[column_id], CAST(1 AS bit) AS is_primary_key FROM sys.index_columns ic INNER JOIN sys.indexes ix ON ix.[object_id] = ic.[object_id] AND ix.[index_id] = ic.[index_id] WHERE ix.[is_primary_key] = 1) i ON i.[object_id] = c.[object_id] AND i.[column_id] = c.[column_id] " & _
                               "WHERE c.[object_id] = OBJECT_ID(@TableName)"
        Using scCommand As New SqlCommand(strSql, scConnection)
            scCommand.Parameters.AddWithValue("@TableName", strTableName)
            Using sdaAdapter As New SqlDataAdapter(scCommand)
                Dim dtTable As New DataTable
                sdaAdapter.Fill(dtTable)
                Return dtTable
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Only UpgradeField entries become columns, joined with commas in their declared order.
    ''' UpgradeRecord entries are handled afterwards by the caller.
    ''' </summary>
    Private Sub AddTable(ByVal scConnection As SqlConnection, ByVal utTable As UpgradeTable)
        Dim strColumnList As New List(Of String)
        For Each ueTable In utTable.Upgrades
            If TypeOf ueTable Is UpgradeField Then
                Dim ufField As UpgradeField = CType(ueTable, UpgradeField)
                strColumnList.Add(ufField.GetCreateTableColumnDefinition)
            End If
        Next
        Dim strSql As String = "CREATE TABLE [" & utTable.TableName & "] (" & String.Join(",", strColumnList.ToArray) & ")"
        Using scCommand As New SqlCommand(strSql, scConnection)
            scCommand.ExecuteNonQuery()
        End Using
    End Sub
    Private Sub AddTableField(ByVal scConnection As SqlConnection, ByVal strTable As String, ByVal ufField As UpgradeField)
        ' Adds the column using GetAlterTableColumnDefinition, whose nullability rule differs from
        ' the CREATE TABLE text.
        Dim strSql As String = "ALTER TABLE [" & strTable & "] ADD " & ufField.GetAlterTableColumnDefinition
        Using scCommand As New SqlCommand(strSql, scConnection)
            scCommand.ExecuteNonQuery()
        End Using
    End Sub
    Private Sub AlterTableField(ByVal scConnection As SqlConnection, ByVal strTable As String, ByVal ufField As UpgradeField)
        ' Builds an ALTER COLUMN statement from GetAlterColumnDefinition, which emits only the
        ' type, size and nullability.
        Dim strSql As String = "ALTER TABLE [" & strTable & "] ALTER COLUMN " & GetAlterColumnDefinition(ufField)
        Using scCommand As New SqlCommand(strSql, scConnection)
            scCommand.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Produces text such as [Price] DECIMAL(10,2) NOT NULL. For example, a Decimal field with
    ''' Precision "10", Scale 2, IsNullable False and a default of 0 gives that text. The same field
    ''' without a default gives NULL instead.
    ''' </summary>
    Private Function GetAlterColumnDefinition(ByVal ufField As UpgradeField) As String
        ' ALTER COLUMN takes only the type and nullability, so defaults, identity and keys are not
        ' part of this text.
        Dim strSql As String = "[" & ufField.FieldName & "] " & ufField.FieldType.ToString.ToUpper
        If ufField.PrecisionSpecified And ufField.ScaleSpecified Then
            strSql &= "(" & ufField.Precision & "," & ufField.Scale & ")"
        ElseIf ufField.PrecisionSpecified Then
            strSql &= "(" & ufField.Precision & ")"
        End If
        ' NOT NULL is emitted only when a default exists and the field is not nullable. Every
        ' other combination produces NULL.
        If ufField.DefaultValue Is Nothing OrElse ufField.IsNullable Then
            strSql &= " NULL"
        Else
            strSql &= " NOT NULL"
        End If
        Return strSql
    End Function
    ''' <summary>
    ''' Ensures that a row holds a value. Without a usable test field or test value, it checks
    ''' whether any row already has UpdateValue in UpdateField and inserts a one-column row if none
    ''' does. With a test field and value, it updates matching rows and inserts a two-column row
    ''' when nothing matched. Inserts happen only when AddIfNotExist is set.
    ''' </summary>
    Private Sub AlterTableValue(ByVal scConnection As SqlConnection, ByVal strTable As String, ByVal urRecord As UpgradeRecord)
        Dim strSql As String
        Dim iCount As Integer
        ' A TestValue of Nothing selects this existence-check branch even when TestField is set.
        If urRecord.TestField Is Nothing OrElse urRecord.TestValue Is Nothing OrElse urRecord.TestField.Length = 0 Then
            strSql = "SELECT COUNT(*) FROM [" & strTable & "] WHERE [" & urRecord.UpdateField & "] = @Value"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.Parameters.AddWithValue("@Value", urRecord.UpdateValue)
                iCount = CInt(scCommand.ExecuteScalar)
            End Using
            If iCount = 0 AndAlso urRecord.AddIfNotExist Then
                'Add it
                strSql = "INSERT INTO [" & strTable & "] ([" & urRecord.UpdateField & "]) VALUES (@UpdateValue)"
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.Parameters.AddWithValue("@UpdateValue", urRecord.UpdateValue)
                    iCount = scCommand.ExecuteNonQuery
                End Using
            End If
        Else
            ' This update runs on every upgrade that reaches this version, overwriting UpdateField
            ' in every row whose TestField equals TestValue.
            strSql = "UPDATE [" & strTable & "] SET [" & urRecord.UpdateField & "] = @Value WHERE [" & urRecord.TestField & "] = @Entry"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.Parameters.AddWithValue("@Entry", urRecord.TestValue)
                scCommand.Parameters.AddWithValue("@Value", urRecord.UpdateValue)
                iCount = scCommand.ExecuteNonQuery
            End Using
            If iCount = 0 AndAlso urRecord.AddIfNotExist Then
                'Add it
                strSql = "INSERT INTO [" & strTable & "] ([" & urRecord.TestField & "], [" & urRecord.UpdateField & "]) VALUES (@TestField, @UpdateValue)"
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.Parameters.AddWithValue("@TestField", urRecord.TestValue)
                    scCommand.Parameters.AddWithValue("@UpdateValue", urRecord.UpdateValue)
                    iCount = scCommand.ExecuteNonQuery
                End Using
            End If
        End If
    End Sub
End Module
Public Class UpgradeDatabase
    Public SelectVersionSql As String
    Public UpdateVersionSql As String
    Public InsertVersionSql As String
    Public Versions As UpgradeVersion()
    Public Sub New(ByVal SelectVersionSql As String, ByVal UpdateVersionSql As String, ByVal InsertVersionSql As String, ByVal ParamArray Versions As UpgradeVersion())
        Me.SelectVersionSql = SelectVersionSql
        Me.UpdateVersionSql = UpdateVersionSql
        Me.InsertVersionSql = InsertVersionSql
        Me.Versions = Versions
    End Sub
End Class
''' <summary>
''' Carries no members. It marks the entries that may appear inside an UpgradeTable, which are
''' UpgradeField and UpgradeRecord.
''' </summary>
Public MustInherit Class UpgradeEntryTable


End Class
''' <summary>
''' Carries no members. It marks the entries that may appear inside an UpgradeVersion, which are
''' UpgradeTable and UpgradeProc.
''' </summary>
Public MustInherit Class UpgradeEntryVersion


End Class
''' <summary>
''' Describes one desired column. The same data produces its CREATE TABLE text, its ALTER TABLE ADD
''' text and its comparison against a catalog row.
''' </summary>
Public Class UpgradeField
    Inherits UpgradeEntryTable
    Public FieldName As String
    Public FieldType As SqlDbType
    ''' <summary>
    ''' Precision is kept as text so that a size such as MAX can be given as well as a number.
    ''' </summary>
    Public Precision As String
    Public PrecisionSpecified As Boolean
    Public Scale As Integer
    Public ScaleSpecified As Boolean
    Public IsPrimaryKey As Boolean
    Public IsNullable As Boolean
    Public DefaultValue As Object
    Public IsIdentity As Boolean

    ''' <summary>
    ''' An empty Precision and a Scale of -1 mean "not specified", so no size suffix is emitted. For
    ''' example, New UpgradeField("Name", SqlDbType.NVarChar, "MAX") yields [Name] NVARCHAR(MAX) NOT
    ''' NULL.
    ''' </summary>
    Public Sub New(ByVal FieldName As String, ByVal FieldType As SqlDbType, Optional ByVal Precision As String = "", Optional ByVal Scale As Integer = -1, Optional ByVal IsPrimaryKey As Boolean = False, Optional ByVal IsNullable As Boolean = False, Optional ByVal DefaultValue As Object = Nothing, Optional ByVal IsIdentity As Boolean = False)
        Me.FieldName = FieldName
        Me.FieldType = FieldType
        If Precision <> "" Then
            Me.PrecisionSpecified = True
            Me.Precision = Precision
        End If
        If Scale <> -1 Then
            Me.ScaleSpecified = True
            Me.Scale = Scale
        End If
        Me.IsPrimaryKey = IsPrimaryKey
        Me.IsNullable = IsNullable
        Me.DefaultValue = DefaultValue
        Me.IsIdentity = IsIdentity
    End Sub
    ''' <summary>
    ''' The type name is the upper-cased SqlDbType name, such as NVARCHAR or DATETIME2. Nullability
    ''' here follows IsNullable alone.
    ''' </summary>
    Friend Function GetCreateTableColumnDefinition() As String
        Dim strSql As String = "[" & FieldName & "] " & FieldType.ToString.ToUpper
        'Check for Precision and Scale
        If PrecisionSpecified And ScaleSpecified Then
            strSql &= "(" & Precision & "," & Scale & ")"
        ElseIf PrecisionSpecified And Not ScaleSpecified Then
            strSql &= "(" & Precision & ")"
        End If
        'Check if Nullable or not
        If IsNullable Then
            strSql &= " NULL"
        Else
            strSql &= " NOT NULL"
        End If
        If Not DefaultValue Is Nothing Then
            'Build the default value
            If TypeOf DefaultValue Is DBNull OrElse DefaultValue Is Nothing Then
                strSql &= " DEFAULT NULL"
            ElseIf TypeOf DefaultValue Is String And FieldType = SqlDbType.UniqueIdentifier Then
                ' A string default on a uniqueidentifier column is inserted unquoted, so it is
                ' taken as an SQL expression rather than a literal.
                strSql &= " DEFAULT " & CStr(DefaultValue)
            ElseIf TypeOf DefaultValue Is String Then
                ' Other strings become quoted literals with embedded quotes doubled. For example,
                ' O'Neil becomes 'O''Neil'.
                strSql &= " DEFAULT '" & CStr(DefaultValue).Replace("'", "''") & "'"
            ElseIf TypeOf DefaultValue Is Date Then
                ' Dates are written to the second, so any fractional seconds in the default are
                ' dropped.
                strSql &= " DEFAULT '" & CDate(DefaultValue).ToString("yyyy-MM-dd HH:mm:ss") & "'"
            ElseIf TypeOf DefaultValue Is Boolean Then
                If CBool(DefaultValue) Then
                    strSql &= " DEFAULT 1"
                Else
                    strSql &= " DEFAULT 0"
                End If
            ElseIf TypeOf DefaultValue Is Byte OrElse TypeOf DefaultValue Is SByte OrElse TypeOf DefaultValue Is Int16 OrElse TypeOf DefaultValue Is UInt16 OrElse TypeOf DefaultValue Is Int32 OrElse TypeOf DefaultValue Is UInt32 OrElse TypeOf DefaultValue Is Int64 OrElse TypeOf DefaultValue Is UInt64 OrElse TypeOf DefaultValue Is Single OrElse TypeOf DefaultValue Is Double OrElse TypeOf DefaultValue Is Decimal Then
                ' The invariant culture keeps the decimal separator a period. For example, 1.5 is
                ' written as 1.5 rather than 1,5 under a culture that uses a comma.
                strSql &= " DEFAULT " & Convert.ToString(DefaultValue, System.Globalization.CultureInfo.InvariantCulture)
            Else
                strSql &= " DEFAULT " & CStr(DefaultValue)
            End If

        End If
        If IsIdentity Then
            strSql &= " IDENTITY(1,1)"
        End If
        If IsPrimaryKey Then
            strSql &= " PRIMARY KEY"
        End If
        Return strSql
    End Function
    ''' <summary>
    ''' Differs from the CREATE TABLE text only in nullability. Without a default the column is
    ''' always added as NULL, and NOT NULL requires both a default and IsNullable False, so existing
    ''' rows have a value to take.
    ''' </summary>
    Friend Function GetAlterTableColumnDefinition() As String
        Dim strSql As String = "[" & FieldName & "] " & FieldType.ToString.ToUpper
        'Check for Precision and Scale
        If PrecisionSpecified And ScaleSpecified Then
            strSql &= "(" & Precision & "," & Scale & ")"
        ElseIf PrecisionSpecified And Not ScaleSpecified Then
            strSql &= "(" & Precision & ")"
        End If
        'Check if Nullable or not
        If Not DefaultValue Is Nothing Then
            If IsNullable Then
                strSql &= " NULL"
            Else
                strSql &= " NOT NULL"
            End If
        Else
            strSql &= " NULL"
        End If
        If Not DefaultValue Is Nothing Then
            'Build the default value
            If TypeOf DefaultValue Is DBNull OrElse DefaultValue Is Nothing Then
                strSql &= " DEFAULT NULL"
            ElseIf TypeOf DefaultValue Is String And FieldType = SqlDbType.UniqueIdentifier Then
                strSql &= " DEFAULT " & CStr(DefaultValue)
            ElseIf TypeOf DefaultValue Is String Then
                strSql &= " DEFAULT '" & CStr(DefaultValue).Replace("'", "''") & "'"
            ElseIf TypeOf DefaultValue Is Date Then
                strSql &= " DEFAULT '" & CDate(DefaultValue).ToString("yyyy-MM-dd HH:mm:ss") & "'"
            ElseIf TypeOf DefaultValue Is Boolean Then
                If CBool(DefaultValue) Then
                    strSql &= " DEFAULT 1"
                Else
                    strSql &= " DEFAULT 0"
                End If
            ElseIf TypeOf DefaultValue Is Byte OrElse TypeOf DefaultValue Is SByte OrElse TypeOf DefaultValue Is Int16 OrElse TypeOf DefaultValue Is UInt16 OrElse TypeOf DefaultValue Is Int32 OrElse TypeOf DefaultValue Is UInt32 OrElse TypeOf DefaultValue Is Int64 OrElse TypeOf DefaultValue Is UInt64 OrElse TypeOf DefaultValue Is Single OrElse TypeOf DefaultValue Is Double OrElse TypeOf DefaultValue Is Decimal Then
                strSql &= " DEFAULT " & Convert.ToString(DefaultValue, System.Globalization.CultureInfo.InvariantCulture)
            Else
                strSql &= " DEFAULT " & CStr(DefaultValue)
            End If

        End If
        If IsIdentity Then
            strSql &= " IDENTITY(1,1)"
        End If
        If IsPrimaryKey Then
            strSql &= " PRIMARY KEY"
        End If
        Return strSql
    End Function
    ''' <summary>
    ''' Returns False at the first difference from the catalog row produced by GetTableDescription,
    ''' and True when none is found. Defaults are not compared.
    ''' </summary>
    Friend Function CompareColumn(ByVal drColDef As DataRow) As Boolean
        'Compare the datatype
        If FieldType = SqlDbType.Variant And CType(drColDef("datatype"), String) <> "sql_variant" Then
            ' The SqlDbType name Variant does not match the catalog's sql_variant, so this type is
            ' checked separately. Every other type compares its lower-cased enum name, for example
            ' NVarChar against nvarchar.
            Return False
        ElseIf FieldType <> SqlDbType.Variant AndAlso CStr(drColDef("datatype")) <> FieldType.ToString.ToLower Then
            'So it's not sql_variant, compare the others field type description
            Return False
        Else
            'Compare size/precision
            Select Case FieldType
                Case SqlDbType.Time, SqlDbType.DateTime2, SqlDbType.DateTimeOffset
                    ' For these types, the catalog stores the fractional-seconds digits in scale,
                    ' so Precision is compared with scale. For example, DATETIME2(3) has a scale
                    ' of 3.
                    If PrecisionSpecified AndAlso CDbl(Precision) <> CInt(drColDef("scale")) Then Return False
                Case SqlDbType.BigInt
                    'Nothing to compare
                Case SqlDbType.Decimal
                    ' Decimal fields are compared on both precision and scale, so Precision must
                    ' hold a number here.
                    If CDbl(Precision) <> CInt(drColDef("precision")) Or Scale <> CInt(drColDef("scale")) Then Return False
                Case SqlDbType.Char, SqlDbType.VarChar, SqlDbType.Binary, SqlDbType.VarBinary, SqlDbType.NChar, SqlDbType.NVarChar
                    ' size is CHARACTER_MAXIMUM_LENGTH, so NVARCHAR(50) compares as 50 and a MAX
                    ' Precision as -1. Otherwise these types need a numeric Precision, because CDbl
                    ' throws on an empty string.
                    If If(UCase(Precision) = "MAX", -1, CDbl(Precision)) <> CInt(drColDef("size")) Then Return False
            End Select
        End If
        'If it's not nullable, don't check is it is or not => End of test.
        If Not CBool(drColDef("is_nullable")) And IsNullable Then Return False
        ' Identity and primary-key membership must match exactly in both directions.
        If CBool(drColDef("is_identity")) <> IsIdentity Then Return False
        If CBool(drColDef("is_primary_key")) <> IsPrimaryKey Then Return False
        Return True
    End Function
End Class
''' <summary>
''' Wraps custom code that a version runs with the shared open connection, at its position among
''' that version's entries.
''' </summary>
Public Class UpgradeProc
    Inherits UpgradeEntryVersion
    Delegate Sub UpgradeProcedure(ByVal scConnection As SqlConnection)
    Private m_dProcedure As UpgradeProcedure
    Public Sub New(ByVal Procedure As UpgradeProcedure)
        m_dProcedure = Procedure
    End Sub
    Friend Sub Run(ByVal scConnection As SqlConnection)
        m_dProcedure.Invoke(scConnection)
    End Sub
End Class
''' <summary>
''' Describes one row to maintain. TestField and TestValue locate the row, UpdateField and
''' UpdateValue give the value to set, and AddIfNotExist allows an insert when nothing matches.
''' </summary>
Public Class UpgradeRecord
    Inherits UpgradeEntryTable
    Public TestField As String
    Public TestValue As Object
    Public UpdateField As String
    Public UpdateValue As Object
    Public AddIfNotExist As Boolean
    Public Sub New(ByVal TestField As String, ByVal TestValue As Object, ByVal UpdateField As String, ByVal UpdateValue As Object, ByVal AddIfNotExist As Boolean)
        Me.TestField = TestField
        Me.TestValue = TestValue
        Me.UpdateField = UpdateField
        Me.UpdateValue = UpdateValue
        Me.AddIfNotExist = AddIfNotExist
    End Sub
End Class
''' <summary>
''' Names one table and lists its desired columns and rows. Columns are always processed before
''' rows, whatever order they are listed in.
''' </summary>
Public Class UpgradeTable
    Inherits UpgradeEntryVersion
    Public TableName As String
    Public Upgrades As UpgradeEntryTable()
    Public Sub New(ByVal TableName As String, ByVal ParamArray Upgrades As UpgradeEntryTable())
        Me.TableName = TableName
        Me.Upgrades = Upgrades
    End Sub
End Class
''' <summary>
''' Groups the entries applied together for one version. The version string is parsed by
''' System.Version, so malformed text throws when the object is constructed.
''' </summary>
Public Class UpgradeVersion
    Public Version As Version
    Public Upgrades As UpgradeEntryVersion()
    Public Sub New(ByVal Version As String, ByVal ParamArray Upgrades As UpgradeEntryVersion())
        Me.Version = New Version(Version)
        Me.Upgrades = Upgrades
    End Sub
End Class
