' Stand-in for Microsoft SQL Server: one client session: its database (a SQLite connection), variables
' and parameters, @@IDENTITY, SET options, transactions, and the execution of each T-SQL statement
' (queries, DML, DDL with table rebuilds, USE, CREATE DATABASE, IF/BEGIN...END, PRINT).
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

Public Interface IResultSink
    Sub ResultSet(cols As List(Of BoundColumn), rows As List(Of Object()))
    Sub Done(curCmd As UShort, count As Long, hasCount As Boolean)
    Sub [Error](ex As TsqlException)
    Sub Info(number As Integer, message As String)
    Sub DatabaseChanged(oldDb As String, newDb As String)
    ''' <summary>8 = begun, 9 = committed, 10 = rolled back</summary>
    Sub TransactionChanged(kind As Integer, newDescriptor As Long, oldDescriptor As Long)
End Interface

Public Class Variable
    Public Type As TsqlType
    ''' <summary>In storage form (what SQLite gets bound).</summary>
    Public Value As Object
End Class

Public Class Session
    Implements IDisposable

    Public Const VersionText As String = "Microsoft SQL Server 2019 (RTM) - 15.0.2000.5 (X64) (stand-in on SQLite)"
    Public Const CurSelect As UShort = &HC1
    Public Const CurInsert As UShort = &HC3
    Public Const CurDelete As UShort = &HC4
    Public Const CurUpdate As UShort = &HC5

    Public ReadOnly Server As Server
    Public ReadOnly Spid As Integer
    Public Login As String = "sa"
    Public HostName As String = ""
    Public AppName As String = ""
    Public LoginDatabase As String
    Public Database As String
    Public Cat As Catalog
    Private _cn As SqliteConnection

    Public LastIdentity As Object
    Public LastRowCount As Long
    Public LastError As Integer
    Public NoCount As Boolean
    Public IdentityInsertTable As String
    ''' <summary>
    ''' Only ResetConnection clears variables, so a variable declared in one batch is still set in
    ''' later batches, and declaring it again there raises 134. In SQL Server a variable lasts only
    ''' for its own batch.
    ''' </summary>
    Public ReadOnly Variables As New Dictionary(Of String, Variable)(StringComparer.OrdinalIgnoreCase)

    Public TranCount As Integer
    Public TranName As String
    Public TranDescriptor As Long
    Private ReadOnly _savepoints As New List(Of String)
    Private Shared _nextDescriptor As Long = &H100000001L
    Private _returned As Boolean

    Public Sub New(server As Server)
        Me.Server = server
        Spid = server.NewSpid()
        server.Register(Me)
    End Sub

    Public ReadOnly Property ServerName As String
        Get
            Return Server.MachineName
        End Get
    End Property

    Public ReadOnly Property Connection As SqliteConnection
        Get
            Return _cn
        End Get
    End Property

    ' ================= database =================
    ''' <summary>Opens a database as the current one; Nothing-safe: returns False when it doesn't exist.</summary>
    Public Function OpenDatabase(name As String) As Boolean
        Dim file = Server.FindFile(name)
        If file Is Nothing Then Return False
        Dim cn = Server.OpenSqlite(file)
        SqlFunctions.Register(cn, Me)
        Catalog.Exec(cn, "PRAGMA legacy_alter_table=ON")
        Catalog.EnsureCatalogTable(cn)
        If _cn IsNot Nothing Then _cn.Dispose()
        _cn = cn
        Database = IO.Path.GetFileNameWithoutExtension(file)
        Cat = Nothing
        RefreshCatalog()
        Return True
    End Function

    Public Sub RefreshCatalog()
        Dim v = Catalog.CurrentSchemaVersion(_cn)
        If Cat Is Nothing OrElse Cat.SchemaVersion <> v Then Cat = Catalog.Load(_cn)
    End Sub

    Public Function DatabaseId(name As String) As Integer
        Dim d = Server.ListDatabases().FirstOrDefault(Function(x) x.Name.Equals(name, StringComparison.OrdinalIgnoreCase))
        Return If(d Is Nothing, 0, d.Id)
    End Function

    Public Function GetVariable(name As String) As Variable
        Dim v As Variable = Nothing
        If Variables.TryGetValue(name, v) Then Return v
        Return Nothing
    End Function

    ''' <summary>What sp_reset_connection does for a pooled connection.</summary>
    Public Sub ResetConnection(sink As IResultSink, keepTransaction As Boolean)
        If TranCount > 0 AndAlso Not keepTransaction Then
            Try
                Catalog.Exec(_cn, "ROLLBACK")
            Catch ex As SqliteException
            End Try
            TranCount = 0
            _savepoints.Clear()
        End If
        LastIdentity = Nothing
        LastRowCount = 0
        LastError = 0
        NoCount = False
        IdentityInsertTable = Nothing
        Variables.Clear()
        If Not String.Equals(Database, LoginDatabase, StringComparison.OrdinalIgnoreCase) Then
            Dim old = Database
            If OpenDatabase(LoginDatabase) Then sink.DatabaseChanged(old, Database)
        End If
    End Sub

    ' ================= batches =================
    ''' <summary>Runs a batch (SQL text) with the given parameters (sp_executesql).</summary>
    Public Sub ExecuteBatch(sql As String, sink As IResultSink)
        Dim statements As List(Of Statement)
        Try
            statements = New TsqlParser(sql).ParseBatch()
        Catch ex As TsqlException
            LastError = ex.Number
            sink.Error(ex)
            Return
        End Try
        _returned = False
        For Each st In statements
            If Not RunStatement(st, sink) Then Exit For
            If _returned Then Exit For
        Next
    End Sub

    ''' <summary>Runs one statement; False when the batch must stop.</summary>
    Private Function RunStatement(st As Statement, sink As IResultSink) As Boolean
        Try
            RefreshCatalog()
            Execute(st, sink)
            If Not TypeOf st Is IfStatement AndAlso Not TypeOf st Is BlockStatement Then LastError = 0
            Return True
        Catch ex As TsqlException
            If ex.LineNo <= 1 Then ex.LineNo = st.Line
            LastError = ex.Number
            sink.Error(ex)
            Return ex.StatementLevel
        Catch ex As SqliteException
            Dim mapped = MapSqliteError(ex, st)
            mapped.LineNo = st.Line
            LastError = mapped.Number
            sink.Error(mapped)
            Return mapped.StatementLevel
        End Try
    End Function

    Private Sub Execute(st As Statement, sink As IResultSink)
        If TypeOf st Is SelectStatement Then
            ExecSelect(CType(st, SelectStatement).Query, sink)
        ElseIf TypeOf st Is InsertStatement Then
            ExecInsert(CType(st, InsertStatement), sink)
        ElseIf TypeOf st Is UpdateStatement Then
            Dim u = CType(st, UpdateStatement)
            Dim tr As New Translator(Me)
            Dim td = tr.ResolveTable(u.Target)
            Dim n = RunNonQuery(tr.TranslateUpdate(u, td), tr.Parameters)
            Completed(sink, CurUpdate, n)
        ElseIf TypeOf st Is DeleteStatement Then
            Dim d = CType(st, DeleteStatement)
            Dim tr As New Translator(Me)
            Dim td = tr.ResolveTable(d.Table)
            ' Every DELETE through a view is refused with 4405, even for a view over a single
            ' table, where SQL Server allows the delete.
            If td.Kind = "V" Then Throw New TsqlException(4405, "View or function '" & td.Name & "' is not updatable because the modification affects multiple base tables.")
            Dim n = RunNonQuery(tr.TranslateDelete(d, td), tr.Parameters)
            Completed(sink, CurDelete, n)
        ElseIf TypeOf st Is CreateTableStatement Then
            Ddl.CreateTable(Me, CType(st, CreateTableStatement))
            sink.Done(0, 0, False)
        ElseIf TypeOf st Is AlterTableStatement Then
            Ddl.AlterTable(Me, CType(st, AlterTableStatement))
            sink.Done(0, 0, False)
        ElseIf TypeOf st Is DropStatement Then
            ExecDrop(CType(st, DropStatement))
            sink.Done(0, 0, False)
        ElseIf TypeOf st Is TruncateStatement Then
            Ddl.Truncate(Me, CType(st, TruncateStatement).Table)
            sink.Done(0, 0, False)
        ElseIf TypeOf st Is CreateIndexStatement Then
            Ddl.CreateIndex(Me, CType(st, CreateIndexStatement))
            sink.Done(0, 0, False)
        ElseIf TypeOf st Is CreateViewStatement Then
            Ddl.CreateView(Me, CType(st, CreateViewStatement))
            sink.Done(0, 0, False)
        ElseIf TypeOf st Is CreateDatabaseStatement Then
            Server.CreateDatabase(CType(st, CreateDatabaseStatement).Name)
            sink.Done(0, 0, False)
        ElseIf TypeOf st Is AlterDatabaseStatement Then
            Dim name = CType(st, AlterDatabaseStatement).Name
            ' ALTER DATABASE only checks that the database exists. Its options are accepted and
            ' ignored, while SQL Server applies them.
            If Server.FindFile(name) Is Nothing AndAlso Not name.Equals("CURRENT", StringComparison.OrdinalIgnoreCase) Then
                Throw New TsqlException(5011, "User does not have permission to alter database '" & name & "', the database does not exist, or the database is not in a state that allows access checks.", 14)
            End If
            sink.Done(0, 0, False)
        ElseIf TypeOf st Is UseStatement Then
            ExecUse(CType(st, UseStatement).Name, sink)
            sink.Done(0, 0, False)
        ElseIf TypeOf st Is SetOptionStatement Then
            ExecSetOption(CType(st, SetOptionStatement))
            sink.Done(0, 0, False)
        ElseIf TypeOf st Is SetVariableStatement Then
            Dim sv = CType(st, SetVariableStatement)
            Dim v = GetVariable(sv.Name)
            If v Is Nothing Then Throw New TsqlException(137, "Must declare the scalar variable """ & sv.Name & """.", 15)
            Dim value = sv.Value
            If sv.Op <> "=" Then value = New BinaryExpr(sv.Op.Substring(0, 1), New VarExpr(sv.Name), sv.Value)
            v.Value = v.Type.ToStorage(EvalScalar(value))
            sink.Done(0, 0, False)
        ElseIf TypeOf st Is DeclareStatement Then
            Dim dc = CType(st, DeclareStatement)
            For i = 0 To dc.Names.Count - 1
                If Variables.ContainsKey(dc.Names(i)) Then Throw New TsqlException(134, "The variable name '" & dc.Names(i) & "' has already been declared. Variable names must be unique within a query batch or stored procedure.", 15)
                Dim v As New Variable With {.Type = dc.Types(i)}
                Variables(dc.Names(i)) = v
                If dc.Values(i) IsNot Nothing Then v.Value = v.Type.ToStorage(EvalScalar(dc.Values(i)))
            Next
            sink.Done(0, 0, False)
        ElseIf TypeOf st Is TransactionStatement Then
            Dim ts = CType(st, TransactionStatement)
            Dim name = ts.Name
            If name IsNot Nothing AndAlso name.StartsWith("@") Then name = Convert.ToString(EvalScalar(New VarExpr(name)))
            Select Case ts.Action
                Case "BEGIN" : BeginTransaction(name, sink)
                Case "COMMIT" : CommitTransaction(sink)
                Case "ROLLBACK" : RollbackTransaction(name, sink)
                Case "SAVE" : SaveTransaction(name)
            End Select
            sink.Done(0, 0, False)
        ElseIf TypeOf st Is IfStatement Then
            Dim ifs = CType(st, IfStatement)
            Dim c = EvalCondition(ifs.Condition)
            If c Then
                If Not RunStatement(ifs.ThenPart, sink) Then Throw New AbortBatch()
            ElseIf ifs.ElsePart IsNot Nothing Then
                If Not RunStatement(ifs.ElsePart, sink) Then Throw New AbortBatch()
            End If
        ElseIf TypeOf st Is BlockStatement Then
            For Each inner In CType(st, BlockStatement).Body
                If Not RunStatement(inner, sink) Then Throw New AbortBatch()
                If _returned Then Exit For
            Next
        ElseIf TypeOf st Is PrintStatement Then
            Dim v = EvalScalar(CType(st, PrintStatement).Value)
            sink.Info(0, If(v Is Nothing, "", TsqlType.ValueToString(v)))
        ElseIf TypeOf st Is ExecStatement Then
            Dim ex = CType(st, ExecStatement)
            ' Every EXEC fails with 2812, including the system procedures that SQL Server
            ' provides.
            Throw New TsqlException(2812, "Could not find stored procedure '" & String.Join(".", ex.Name) & "'.")
        ElseIf TypeOf st Is ReturnStatement Then
            _returned = True
        Else
            Throw New TsqlException(40000, "Unsupported statement.")
        End If
    End Sub

    ''' <summary>Thrown inside IF/BEGIN...END when an inner statement stopped the batch (its error is already reported).</summary>
    Private Class AbortBatch
        Inherits TsqlException
        Public Sub New()
            MyBase.New(0, "")
        End Sub
    End Class

    Private Sub Completed(sink As IResultSink, curCmd As UShort, n As Long)
        LastRowCount = n
        sink.Done(curCmd, n, Not NoCount)
    End Sub

    ' ================= queries =================
    Private Sub ExecSelect(q As QueryExpr, sink As IResultSink)
        Dim tr As New Translator(Me)
        Dim cols As New List(Of BoundColumn)
        Dim sql = tr.TranslateQuery(q, Nothing, cols)
        Dim assigns = q.Cores(0).Items.Where(Function(i) i.AssignVar IsNot Nothing).ToList()
        If assigns.Count > 0 AndAlso assigns.Count <> q.Cores(0).Items.Count Then
            Throw New TsqlException(141, "A SELECT statement that assigns a value to a variable must not be combined with data-retrieval operations.", 15)
        End If
        Dim rows = RunQuery(sql, tr.Parameters, cols)
        If assigns.Count > 0 Then
            For Each row In rows
                For i = 0 To assigns.Count - 1
                    Dim v = GetVariable(assigns(i).AssignVar)
                    If v Is Nothing Then Throw New TsqlException(137, "Must declare the scalar variable """ & assigns(i).AssignVar & """.", 15)
                    v.Value = v.Type.ToStorage(row(i))
                Next
            Next
            Completed(sink, CurSelect, rows.Count)
            Return
        End If
        sink.ResultSet(cols, rows)
        Completed(sink, CurSelect, rows.Count)
    End Sub

    Private Function MakeCommand(sql As String, parameters As Dictionary(Of String, Object)) As SqliteCommand
        Dim cmd = _cn.CreateCommand()
        cmd.CommandText = sql
        For Each kv In parameters
            cmd.Parameters.AddWithValue(kv.Key, If(kv.Value, DBNull.Value))
        Next
        If Server.Trace Then Console.Error.WriteLine("  sqlite> " & sql)
        Return cmd
    End Function

    ''' <summary>Runs a translated query; rows hold values typed as the columns' SQL Server types.</summary>
    Public Function RunQuery(sql As String, parameters As Dictionary(Of String, Object), cols As List(Of BoundColumn)) As List(Of Object())
        Dim raw As New List(Of Object())
        Using cmd = MakeCommand(sql, parameters)
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Dim row(cols.Count - 1) As Object
                    For i = 0 To cols.Count - 1
                        Dim v = r.GetValue(i)
                        row(i) = If(TypeOf v Is DBNull, Nothing, v)
                    Next
                    raw.Add(row)
                End While
            End Using
        End Using
        For i = 0 To cols.Count - 1
            ' A sql_variant or untyped column takes the highest type among its non-null values, or
            ' int when all of them are null. Clients therefore never see sql_variant in the column
            ' metadata, as they would from SQL Server.
            If cols(i).Type Is Nothing OrElse cols(i).Type.Name = "sql_variant" Then
                Dim t As TsqlType = Nothing
                For Each row In raw
                    If row(i) IsNot Nothing Then t = Translator.Higher(t, TsqlType.FromValue(row(i)))
                Next
                cols(i).Type = If(t, TsqlType.Int)
            End If
            For Each row In raw
                row(i) = cols(i).Type.ToClrValue(row(i))
            Next
        Next
        Return raw
    End Function

    Public Function RunNonQuery(sql As String, parameters As Dictionary(Of String, Object)) As Integer
        Using cmd = MakeCommand(sql, parameters)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Public Function RunScalar(sql As String, Optional parameters As Dictionary(Of String, Object) = Nothing) As Object
        Using cmd = MakeCommand(sql, If(parameters, New Dictionary(Of String, Object)))
            Dim v = cmd.ExecuteScalar()
            Return If(TypeOf v Is DBNull, Nothing, v)
        End Using
    End Function

    Private Function EvalScalar(e As Expr) As Object
        Dim tr As New Translator(Me)
        Dim t As TsqlType = Nothing
        Dim sql = tr.TranslateScalar(e, t)
        Dim v = RunScalar("SELECT " & sql, tr.Parameters)
        Return If(t Is Nothing, v, t.ToClrValue(v))
    End Function

    Private Function EvalCondition(e As Expr) As Boolean
        Dim tr As New Translator(Me)
        Dim t As TsqlType = Nothing
        Dim sql = tr.TranslateScalar(e, t)
        Dim v = RunScalar("SELECT CASE WHEN " & sql & " THEN 1 ELSE 0 END", tr.Parameters)
        Return Convert.ToInt64(v) = 1
    End Function

    ' ================= DML =================
    Private Sub ExecInsert(st As InsertStatement, sink As IResultSink)
        Dim tr As New Translator(Me)
        Dim td = tr.ResolveTable(st.Table)
        Dim explicitIdentity As Boolean
        Dim identityOn = IdentityInsertTable IsNot Nothing AndAlso IdentityInsertTable.Equals(td.Name, StringComparison.OrdinalIgnoreCase)
        Dim sql = tr.TranslateInsert(st, td, explicitIdentity, identityOn)
        Dim n = RunNonQuery(sql, tr.Parameters)
        If td.IdentityColumn IsNot Nothing AndAlso n > 0 Then
            LastIdentity = Convert.ToInt64(RunScalar("SELECT last_insert_rowid()"))
        End If
        Completed(sink, CurInsert, n)
    End Sub

    Private Sub ExecDrop(st As DropStatement)
        For i = 0 To st.Names.Count - 1
            Dim parts = st.Names(i)
            Select Case st.Kind
                Case "DATABASE"
                    If st.IfExists AndAlso Server.FindFile(parts.Last()) Is Nothing Then Continue For
                    Server.DropDatabase(parts.Last(), Me)
                Case "TABLE", "VIEW"
                    Ddl.DropTable(Me, parts, st.Kind, st.IfExists)
                Case "INDEX"
                    Ddl.DropIndex(Me, parts, st.IndexTables(i), st.IfExists)
                Case Else
                    If Not st.IfExists Then Throw New TsqlException(3701, "Cannot drop the " & st.Kind.ToLowerInvariant() & " '" & String.Join(".", parts) & "', because it does not exist or you do not have permission.", 11)
            End Select
        Next
    End Sub

    ' ================= USE / SET =================
    Public Sub ExecUse(name As String, sink As IResultSink)
        If Server.FindFile(name) Is Nothing Then
            Throw New TsqlException(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.", 16)
        End If
        ' USE is refused inside a transaction because OpenDatabase disposes the SQLite connection
        ' that holds it. SQL Server lets USE run inside a transaction.
        If TranCount > 0 Then Throw New TsqlException(40000, "USE of another database inside a transaction is not supported by this server.")
        Dim old = Database
        OpenDatabase(name)
        sink.DatabaseChanged(old, Database)
        sink.Info(5701, "Changed database context to '" & Database & "'.")
    End Sub

    Private Sub ExecSetOption(st As SetOptionStatement)
        If st.Options.Count = 1 AndAlso st.Options(0) = "IDENTITY_INSERT" Then
            Dim tr As New Translator(Me)
            Dim td = tr.ResolveTable(st.Table)
            If td.IdentityColumn Is Nothing Then
                Throw New TsqlException(8106, "Table '" & td.Name & "' does not have the identity property. Cannot perform SET operation.")
            End If
            If st.Value = "ON" Then
                If IdentityInsertTable IsNot Nothing AndAlso Not IdentityInsertTable.Equals(td.Name, StringComparison.OrdinalIgnoreCase) Then
                    Throw New TsqlException(8107, "IDENTITY_INSERT is already ON for table '" & Database & ".dbo." & IdentityInsertTable & "'. Cannot perform SET operation for table '" & td.Name & "'.")
                End If
                IdentityInsertTable = td.Name
            ElseIf IdentityInsertTable IsNot Nothing AndAlso IdentityInsertTable.Equals(td.Name, StringComparison.OrdinalIgnoreCase) Then
                IdentityInsertTable = Nothing
            End If
            Return
        End If
        ' Only NOCOUNT has an effect here. Any other SET option, such as ANSI_NULLS or XACT_ABORT,
        ' is accepted and ignored, while SQL Server applies it.
        For Each o In st.Options
            If o = "NOCOUNT" Then NoCount = (st.Value = "ON")
        Next
    End Sub

    ' ================= transactions =================
    Public Sub BeginTransaction(name As String, sink As IResultSink)
        If name IsNot Nothing AndAlso name.Length > 32 Then
            Throw New TsqlException(103, "The identifier that starts with '" & name.Substring(0, 32) & "' is too long. Maximum length is 32.", 15)
        End If
        If TranCount = 0 Then
            ' BEGIN IMMEDIATE takes SQLite's write lock on the whole database file at once. Writes
            ' from any other session to that database are blocked until this transaction ends,
            ' unlike SQL Server's row and page locking.
            Catalog.Exec(_cn, "BEGIN IMMEDIATE")
            TranName = name
            TranDescriptor = Threading.Interlocked.Increment(_nextDescriptor)
            sink.TransactionChanged(8, TranDescriptor, 0)
        End If
        TranCount += 1
    End Sub

    Public Sub CommitTransaction(sink As IResultSink)
        If TranCount = 0 Then Throw New TsqlException(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        If TranCount = 1 Then
            Catalog.Exec(_cn, "COMMIT")
            _savepoints.Clear()
            TranCount = 0
            sink.TransactionChanged(9, 0, TranDescriptor)
            Return
        End If
        TranCount -= 1
    End Sub

    Public Sub RollbackTransaction(name As String, sink As IResultSink)
        If TranCount = 0 Then Throw New TsqlException(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        If name IsNot Nothing AndAlso Not String.Equals(name, TranName, StringComparison.Ordinal) Then
            Dim i = _savepoints.FindLastIndex(Function(s) s = name)
            If i < 0 Then Throw New TsqlException(6401, "Cannot roll back " & name & ". No transaction or savepoint of that name was found.")
            Catalog.Exec(_cn, "ROLLBACK TO " & Catalog.Q("sp_" & name))
            _savepoints.RemoveRange(i + 1, _savepoints.Count - i - 1)
            RefreshCatalog()
            Return
        End If
        Catalog.Exec(_cn, "ROLLBACK")
        _savepoints.Clear()
        TranCount = 0
        sink.TransactionChanged(10, 0, TranDescriptor)
        RefreshCatalog()
    End Sub

    Public Sub SaveTransaction(name As String)
        If TranCount = 0 Then Throw New TsqlException(628, "Cannot issue SAVE TRANSACTION when there is no active transaction.")
        If String.IsNullOrEmpty(name) Then Throw TsqlException.Syntax("SAVE")
        Catalog.Exec(_cn, "SAVEPOINT " & Catalog.Q("sp_" & name))
        _savepoints.Add(name)
    End Sub

    ''' <summary>After a cancelled statement: SQLite may have ended the transaction with it.</summary>
    Public Sub NoteInterrupted()
        If TranCount > 0 AndAlso _cn IsNot Nothing AndAlso SQLitePCL.raw.sqlite3_get_autocommit(_cn.Handle) <> 0 Then
            TranCount = 0
            _savepoints.Clear()
        End If
    End Sub

    ' ================= errors =================
    Public Function MapSqliteError(ex As SqliteException, st As Statement) As TsqlException
        Dim msg = ex.Message
        Dim at = msg.IndexOf("TSQLERR:", StringComparison.Ordinal)
        Dim m As Match
        If at >= 0 Then
            Dim rest = msg.Substring(at + 8)
            Dim colon = rest.IndexOf(":"c)
            Dim num = Integer.Parse(rest.Substring(0, colon), CultureInfo.InvariantCulture)
            Dim text = rest.Substring(colon + 1)
            If text.EndsWith("'.") Then text = text.Substring(0, text.Length - 2)
            Return New TsqlException(num, text, 16, num = 8152 OrElse num = 515)
        End If
        Dim verb = If(TypeOf st Is UpdateStatement, "UPDATE", If(TypeOf st Is DeleteStatement, "DELETE", "INSERT"))
        m = Regex.Match(msg, "UNIQUE constraint failed: ([^.\s]+)\.([^\s']+)")
        If m.Success Then
            Dim table = m.Groups(1).Value
            Dim colNames = Regex.Matches(msg, "\.([^,\s']+)").Cast(Of Match)().Select(Function(x) x.Groups(1).Value).ToList()
            Dim td = Cat.Find(table)
            If td IsNot Nothing Then
                Dim key = td.Keys.FirstOrDefault(Function(k) k.Columns.Count = colNames.Count AndAlso k.Columns.All(Function(c) colNames.Contains(c, StringComparer.OrdinalIgnoreCase)))
                If key IsNot Nothing AndAlso key.Kind = "IX" Then
                    Return New TsqlException(2601, "Cannot insert duplicate key row in object 'dbo." & td.Name & "' with unique index '" & key.Name & "'.", 14, True)
                End If
                If key Is Nothing AndAlso td.IdentityColumn IsNot Nothing Then key = td.PrimaryKey
                If key IsNot Nothing Then
                    Dim kind = If(key.Kind = "PK", "PRIMARY KEY", "UNIQUE KEY")
                    Return New TsqlException(2627, "Violation of " & kind & " constraint '" & key.Name & "'. Cannot insert duplicate key in object 'dbo." & td.Name & "'.", 14, True)
                End If
            End If
            Return New TsqlException(2627, "Violation of PRIMARY KEY constraint. Cannot insert duplicate key in object 'dbo." & table & "'.", 14, True)
        End If
        m = Regex.Match(msg, "NOT NULL constraint failed: ([^.\s]+)\.([^\s']+)")
        If m.Success Then
            Return New TsqlException(515, "Cannot insert the value NULL into column '" & m.Groups(2).Value & "', table '" & Database & ".dbo." & m.Groups(1).Value & "'; column does not allow nulls. " & verb & " fails.", 16, True)
        End If
        m = Regex.Match(msg, "CHECK constraint failed: ([^\s']+)")
        If m.Success Then
            Dim cname = m.Groups(1).Value
            Dim tname = Cat.Tables.Values.FirstOrDefault(Function(t) t.Checks.Any(Function(c) c.Name.Equals(cname, StringComparison.OrdinalIgnoreCase)))
            Return New TsqlException(547, "The " & verb & " statement conflicted with the CHECK constraint """ & cname & """. The conflict occurred in database """ & Database & """, table ""dbo." & If(tname Is Nothing, "?", tname.Name) & """.", 16, True)
        End If
        m = Regex.Match(msg, "no such table: (?:main\.)?([^\s']+)")
        If m.Success Then Return New TsqlException(208, "Invalid object name '" & m.Groups(1).Value & "'.")
        m = Regex.Match(msg, "no such column: ([^\s']+)")
        If m.Success Then Return New TsqlException(207, "Invalid column name '" & m.Groups(1).Value.Split("."c).Last() & "'.")
        If ex.SqliteErrorCode = 5 OrElse ex.SqliteErrorCode = 6 Then Return New TsqlException(1222, "Lock request time out period exceeded.")
        Return New TsqlException(50000, "SQLite: " & msg)
    End Function

    ' ================= system views =================
    Public Function GetVirtualTable(parts As List(Of String)) As VirtualTable
        Return SystemViews.Get(Me, parts)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Unregister(Me)
        If _cn IsNot Nothing Then
            Try
                If TranCount > 0 Then Catalog.Exec(_cn, "ROLLBACK")
            Catch ex As Exception
            End Try
            _cn.Dispose()
            _cn = Nothing
        End If
    End Sub
End Class
