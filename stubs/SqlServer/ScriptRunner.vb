' Stand-in for Microsoft SQL Server: runs T-SQL script files straight into a database as sqlcmd would
' (batches separated by GO lines; messages and errors printed), and creates a database from a folder
' of scripts when it doesn't exist yet.
Imports System.IO

Public Module ScriptRunner

    Private Class ConsoleSink
        Implements IResultSink
        Public Errors As Integer
        Public ReadOnly Server As Server
        Public Sub New(server As Server)
            Me.Server = server
        End Sub
        Public Sub ResultSet(cols As List(Of BoundColumn), rows As List(Of Object())) Implements IResultSink.ResultSet
            ' Prints headers and cells joined by " | ", without the padded column widths and the
            ' dashed line under the headers that sqlcmd prints.
            Console.WriteLine(String.Join(" | ", cols.Select(Function(c) c.Name)))
            For Each r In rows
                Console.WriteLine(String.Join(" | ", r.Select(Function(v) If(v Is Nothing, "NULL", If(TypeOf v Is Date, TsqlType.FormatDate(CDate(v)), TsqlType.ValueToString(v))))))
            Next
        End Sub
        Public Sub Done(curCmd As UShort, count As Long, hasCount As Boolean) Implements IResultSink.Done
            If hasCount Then Console.WriteLine("(" & count & " row" & If(count = 1, "", "s") & " affected)")
        End Sub
        Public Sub [Error](ex As TsqlException) Implements IResultSink.Error
            If ex.Number = 0 Then Return
            Errors += 1
            Console.Error.WriteLine("Msg " & ex.Number & ", Level " & ex.Class & ", State " & ex.State & ", Server " & Server.MachineName & ", Line " & ex.LineNo)
            Console.Error.WriteLine(ex.Message)
        End Sub
        Public Sub Info(number As Integer, message As String) Implements IResultSink.Info
            Console.WriteLine(message)
        End Sub
        Public Sub DatabaseChanged(oldDb As String, newDb As String) Implements IResultSink.DatabaseChanged
        End Sub
        Public Sub TransactionChanged(kind As Integer, newDescriptor As Long, oldDescriptor As Long) Implements IResultSink.TransactionChanged
        End Sub
    End Class

    ''' <summary>Runs each file's batches in the database (which must exist); 1 when any batch failed.</summary>
    Public Function RunFiles(server As Server, database As String, files As List(Of String)) As Integer
        Dim sink As New ConsoleSink(server)
        For Each f In files
            If Not File.Exists(f) Then
                Console.Error.WriteLine("file not found: " & f)
                Return 1
            End If
            If Not RunFile(server, database, f, sink) Then Return 1
        Next
        ' Returns 1 once any batch has reported an error, yet later batches and files still run
        ' after that error; sqlcmd instead exits 0 after errors unless run with -b, and with -b it
        ' stops at the first failing batch.
        Return If(sink.Errors > 0, 1, 0)
    End Function

    Private Function RunFile(server As Server, database As String, file As String, sink As ConsoleSink) As Boolean
        Using s As New Session(server)
            If Not s.OpenDatabase(database) Then
                Console.Error.WriteLine("Cannot open database """ & database & """.")
                Return False
            End If
            s.LoginDatabase = s.Database
            For Each batch In TsqlLexer.SplitBatches(IO.File.ReadAllText(file))
                s.Variables.Clear()
                s.ExecuteBatch(batch, sink)
            Next
        End Using
        Return True
    End Function

    ''' <summary>Creates the database from the .sql files of a folder (in name order) unless it exists.
    ''' While it doesn't exist, a file that creates a database runs from master; the rest run in it.</summary>
    Public Function CreateDatabase(server As Server, name As String, scriptsDir As String) As Integer
        If server.FindFile(name) IsNot Nothing Then
            Console.WriteLine("Database '" & server.CanonicalName(name) & "' already exists.")
            Return 0
        End If
        If Not Directory.Exists(scriptsDir) Then
            Console.Error.WriteLine("scripts folder not found: " & scriptsDir)
            Return 1
        End If
        Dim files = Directory.GetFiles(scriptsDir, "*.sql").OrderBy(Function(f) Path.GetFileName(f), StringComparer.OrdinalIgnoreCase).ToList()
        Dim sink As New ConsoleSink(server)
        For Each f In files
            If server.FindFile(name) Is Nothing Then
                If CreatesDatabase(IO.File.ReadAllText(f)) Then
                    RunFile(server, "master", f, sink)
                    Continue For
                End If
                Using s As New Session(server)
                    s.OpenDatabase("master")
                    s.ExecuteBatch("CREATE DATABASE [" & name.Replace("]", "]]") & "]", sink)
                End Using
            End If
            RunFile(server, name, f, sink)
        Next
        If server.FindFile(name) Is Nothing Then
            Console.Error.WriteLine("The scripts did not create database '" & name & "'.")
            Return 1
        End If
        Return If(sink.Errors > 0, 1, 0)
    End Function

    Private Function CreatesDatabase(text As String) As Boolean
        Try
            Dim toks = TsqlLexer.Tokenize(text)
            For i = 0 To toks.Count - 2
                If toks(i).IsWord("CREATE") AndAlso toks(i + 1).IsWord("DATABASE") Then Return True
            Next
        Catch ex As TsqlException
        End Try
        Return False
    End Function
End Module
