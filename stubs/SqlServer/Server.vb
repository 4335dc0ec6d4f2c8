' Stand-in for Microsoft SQL Server: the server instance: its data folder (one SQLite file per
' database), creating, listing and dropping databases, and the sessions connected to each.
Imports System.IO
Imports Microsoft.Data.Sqlite

Public Class DatabaseInfo
    Public Name As String
    Public Path As String
    Public Id As Integer
    Public Created As Date
End Class

Public Class Server
    Public ReadOnly DataDir As String
    Public ReadOnly Port As Integer
    Public ReadOnly Instances As New List(Of String)
    Public Trace As Boolean
    Private ReadOnly _lock As New Object()
    Private _nextSpid As Integer = 51
    Private ReadOnly _sessions As New List(Of Session)

    Public Const FileExtension As String = ".sqlite"

    Public Sub New(dataDir As String, port As Integer)
        Me.DataDir = Path.GetFullPath(dataDir)
        Me.Port = port
        Directory.CreateDirectory(Me.DataDir)
        SyncLock _lock
            If FindFile("master") Is Nothing Then CreateDatabaseFile("master")
        End SyncLock
    End Sub

    Public ReadOnly Property MachineName As String
        Get
            Return Environment.MachineName.ToUpperInvariant()
        End Get
    End Property

    Public Function NewSpid() As Integer
        SyncLock _lock
            _nextSpid += 1
            Return _nextSpid - 1
        End SyncLock
    End Function

    Public Sub Register(s As Session)
        SyncLock _lock
            _sessions.Add(s)
        End SyncLock
    End Sub

    Public Sub Unregister(s As Session)
        SyncLock _lock
            _sessions.Remove(s)
        End SyncLock
    End Sub

    ''' <summary>The file of a database (names are case-insensitive), or Nothing.</summary>
    Public Function FindFile(name As String) As String
        If String.IsNullOrEmpty(name) OrElse name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then Return Nothing
        For Each f In Directory.GetFiles(DataDir, "*" & FileExtension)
            If String.Equals(Path.GetFileNameWithoutExtension(f), name, StringComparison.OrdinalIgnoreCase) Then Return f
        Next
        Return Nothing
    End Function

    Public Function CanonicalName(name As String) As String
        Dim f = FindFile(name)
        Return If(f Is Nothing, Nothing, Path.GetFileNameWithoutExtension(f))
    End Function

    Public Shared Function OpenSqlite(file As String) As SqliteConnection
        Dim cn As New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = file, .Pooling = False, .DefaultTimeout = 30}.ToString())
        cn.Open()
        Return cn
    End Function

    Private Function CreateDatabaseFile(name As String) As String
        Dim file = Path.Combine(DataDir, name & FileExtension)
        Using cn = OpenSqlite(file)
            Catalog.Exec(cn, "PRAGMA journal_mode=WAL")
            Catalog.EnsureCatalogTable(cn)
            Catalog.Exec(cn, "CREATE TABLE IF NOT EXISTS __tsql_meta (key TEXT PRIMARY KEY, value TEXT)")
            Using cmd = cn.CreateCommand()
                cmd.CommandText = "INSERT OR REPLACE INTO __tsql_meta (key, value) VALUES ('create_date', @d)"
                cmd.Parameters.AddWithValue("@d", TsqlType.FormatDate(Date.Now))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return file
    End Function

    Public Sub CreateDatabase(name As String)
        If String.IsNullOrWhiteSpace(name) OrElse name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 OrElse name.Length > 128 Then
            Throw New TsqlException(1803, "The CREATE DATABASE statement failed. The database name '" & name & "' is not valid.")
        End If
        SyncLock _lock
            ' No database files are created for tempdb, model and msdb; those names only block
            ' CREATE DATABASE. FindFile, USE and ListDatabases therefore do not know them, while
            ' in SQL Server all three exist.
            If FindFile(name) IsNot Nothing OrElse {"tempdb", "model", "msdb"}.Contains(name.ToLowerInvariant()) Then
                Throw New TsqlException(1801, "Database '" & name & "' already exists. Choose a different database name.")
            End If
            CreateDatabaseFile(name)
        End SyncLock
    End Sub

    Public Sub DropDatabase(name As String, requester As Session)
        SyncLock _lock
            Dim f = FindFile(name)
            If f Is Nothing OrElse name.Equals("master", StringComparison.OrdinalIgnoreCase) Then
                Throw New TsqlException(3701, "Cannot drop the database '" & name & "', because it does not exist or you do not have permission.")
            End If
            If _sessions.Any(Function(s) s IsNot requester AndAlso String.Equals(s.Database, name, StringComparison.OrdinalIgnoreCase)) OrElse
               String.Equals(requester.Database, name, StringComparison.OrdinalIgnoreCase) Then
                Throw New TsqlException(3702, "Cannot drop database """ & CanonicalName(name) & """ because it is currently in use.")
            End If
            For Each ext In {"", "-wal", "-shm"}
                If File.Exists(f & ext) Then File.Delete(f & ext)
            Next
        End SyncLock
    End Sub

    Public Function ListDatabases() As List(Of DatabaseInfo)
        Dim list As New List(Of DatabaseInfo)
        For Each f In Directory.GetFiles(DataDir, "*" & FileExtension)
            Dim info As New DatabaseInfo With {.Name = Path.GetFileNameWithoutExtension(f), .Path = f, .Created = File.GetLastWriteTime(f)}
            Try
                Using cn = OpenSqlite(f)
                    Using cmd = cn.CreateCommand()
                        cmd.CommandText = "SELECT value FROM __tsql_meta WHERE key = 'create_date'"
                        Dim v = cmd.ExecuteScalar()
                        If v IsNot Nothing Then info.Created = TsqlType.ToDate(v)
                    End Using
                End Using
            Catch ex As Exception
                ' a file that isn't one of ours is still listed, with its file date
            End Try
            list.Add(info)
        Next
        Dim master = list.FirstOrDefault(Function(d) d.Name.Equals("master", StringComparison.OrdinalIgnoreCase))
        list.Remove(master)
        list.Sort(Function(a, b) If(a.Created = b.Created, String.Compare(a.Name, b.Name, StringComparison.OrdinalIgnoreCase), a.Created.CompareTo(b.Created)))
        For i = 0 To list.Count - 1
            ' User databases are renumbered from 5 by creation date on every call, so a database's
            ' id shifts when an older one is dropped, and ids 2 to 4 never appear. SQL Server
            ' keeps each database_id fixed from creation and lists tempdb, model and msdb under
            ' those ids.
            list(i).Id = i + 5
        Next
        If master IsNot Nothing Then
            master.Id = 1
            list.Insert(0, master)
        End If
        Return list
    End Function
End Class
