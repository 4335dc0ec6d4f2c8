' Test fixture for the SQL Server stand-in (stubs/SqlServer): starts it once per test run on the .NET SDK
' (dotnet SqlServer.dll, never under Mono) on a free port of 127.0.0.1 with a temporary data folder, and
' makes the shared test database from the program's "SQL Scripts" when they are there.
Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading

' The tests share the program's globals (g_strConnectionString, the logged-in user), so they run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

Public Class SqlServerFixture

    Public Const DatabaseName As String = "QuoteTest"

    Private Shared ReadOnly s_lock As New Object()
    Private Shared s_process As Process
    Private Shared s_port As Integer
    Private Shared s_dataDir As String
    Private Shared s_databaseReady As Boolean
    Private Shared ReadOnly s_output As New List(Of String)

    Public Sub New()
        SyncLock s_lock
            If s_process Is Nothing OrElse s_process.HasExited Then StartServer()
            If Not s_databaseReady Then
                CreateDatabase(DatabaseName, True)
                s_databaseReady = True
            End If
        End SyncLock
    End Sub

    ''' <summary>The shared test database (made from the SQL Scripts), in the program's connection-string form.</summary>
    Public ReadOnly Property ConnectionString As String
        Get
            Return ConnectionStringFor(DatabaseName)
        End Get
    End Property

    Public ReadOnly Property Port As Integer
        Get
            Return s_port
        End Get
    End Property

    ''' <summary>The data folder: one SQLite file per database.</summary>
    Public ReadOnly Property DataFolder As String
        Get
            Return s_dataDir
        End Get
    End Property

    ''' <summary>A SQL-login connection string for a database of the stand-in (as clsMethods.BuildConnectionString makes them).</summary>
    Public Function ConnectionStringFor(ByVal strDatabase As String) As String
        Return "Data Source=127.0.0.1," & s_port & "; Initial Catalog=" & strDatabase & "; User ID=sa; Password=stand-in;Connection Timeout=30"
    End Function

    ''' <summary>Creates a database (CREATE DATABASE on master); with blnFromScripts the SQL Scripts are run
    ''' into it, batch by batch as sqlcmd would (the script that creates the program's own database is skipped:
    ''' the database here has the name given).</summary>
    Public Sub CreateDatabase(ByVal strDatabase As String, ByVal blnFromScripts As Boolean)
        Using scConnection As New SqlConnection(ConnectionStringFor("master"))
            scConnection.Open()
            Using scCommand As New SqlCommand("CREATE DATABASE [" & strDatabase & "]", scConnection)
                scCommand.ExecuteNonQuery()
            End Using
        End Using
        If Not blnFromScripts Then Return
        Dim strFolder As String = FindScriptsFolder()
        If strFolder Is Nothing Then Return
        Using scConnection As New SqlConnection(ConnectionStringFor(strDatabase))
            scConnection.Open()
            For Each strFile In Directory.GetFiles(strFolder, "*.sql").OrderBy(Function(f) Path.GetFileName(f), StringComparer.OrdinalIgnoreCase)
                Dim strText As String = File.ReadAllText(strFile)
                If Regex.IsMatch(strText, "^\s*CREATE\s+DATABASE\b", RegexOptions.IgnoreCase Or RegexOptions.Multiline) Then Continue For
                For Each strBatch In Regex.Split(strText, "^\s*GO\s*$", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
                    If strBatch.Trim().Length = 0 Then Continue For
                    Using scCommand As New SqlCommand(strBatch, scConnection)
                        scCommand.ExecuteNonQuery()
                    End Using
                Next
            Next
        End Using
    End Sub

    ''' <summary>"SQL Scripts" beside the test assembly (copied there from the program), else src/SQL Scripts.</summary>
    Public Shared Function FindScriptsFolder() As String
        For Each strStart In StartFolders()
            Dim strDir As String = strStart
            While strDir IsNot Nothing
                For Each strCandidate In {Path.Combine(strDir, "SQL Scripts"), Path.Combine(strDir, "src", "SQL Scripts")}
                    If Directory.Exists(strCandidate) AndAlso Directory.GetFiles(strCandidate, "*.sql").Length > 0 Then Return strCandidate
                Next
                strDir = Path.GetDirectoryName(strDir)
            End While
        Next
        Return Nothing
    End Function

    Private Shared Function StartFolders() As List(Of String)
        Dim lst As New List(Of String)
        Dim strLocation As String = GetType(SqlServerFixture).Assembly.Location
        If Not String.IsNullOrEmpty(strLocation) Then lst.Add(Path.GetDirectoryName(strLocation))
        lst.Add(AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar))
        lst.Add(Directory.GetCurrentDirectory())
        Return lst
    End Function

    ''' <summary>The stand-in's SqlServer.dll: named in SqlServerStandIn.txt beside the tests (written by the
    ''' test project's build), else found under stubs/SqlServer.</summary>
    Private Shared Function FindStandIn() As String
        For Each strStart In StartFolders()
            Dim strNote As String = Path.Combine(strStart, "SqlServerStandIn.txt")
            If File.Exists(strNote) Then
                Dim strDll As String = File.ReadAllText(strNote).Trim()
                If File.Exists(strDll) Then Return strDll
            End If
        Next
        For Each strStart In StartFolders()
            Dim strDir As String = strStart
            While strDir IsNot Nothing
                Dim strStub As String = Path.Combine(strDir, "stubs", "SqlServer")
                If Directory.Exists(strStub) Then
                    Dim astrFound = Directory.GetFiles(strStub, "SqlServer.dll", SearchOption.AllDirectories).
                        Where(Function(f) f.Contains(Path.DirectorySeparatorChar & "bin" & Path.DirectorySeparatorChar)).
                        OrderByDescending(Function(f) File.GetLastWriteTime(f)).ToList()
                    If astrFound.Count > 0 Then Return astrFound(0)
                End If
                strDir = Path.GetDirectoryName(strDir)
            End While
        Next
        Throw New InvalidOperationException("The SQL Server stand-in (SqlServer.dll) was not found; build tests/Tests.vbproj, which builds stubs/SqlServer.")
    End Function

    Private Shared Function FreePort() As Integer
        Dim tlListener As New TcpListener(IPAddress.Loopback, 0)
        tlListener.Start()
        Dim intPort As Integer = CType(tlListener.LocalEndpoint, IPEndPoint).Port
        tlListener.Stop()
        Return intPort
    End Function

    Private Shared Sub StartServer()
        Dim strDll As String = FindStandIn()
        s_dataDir = Path.Combine(Path.GetTempPath(), "sqlserver-standin-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(s_dataDir)
        s_port = FreePort()
        Dim psiStart As New ProcessStartInfo("dotnet", """" & strDll & """ --data """ & s_dataDir & """ --port " & s_port &
                                             " --no-browser --parent-pid " & Process.GetCurrentProcess().Id)
        psiStart.UseShellExecute = False
        psiStart.RedirectStandardOutput = True
        psiStart.RedirectStandardError = True
        s_process = Process.Start(psiStart)
        AddHandler s_process.OutputDataReceived, AddressOf KeepOutput
        AddHandler s_process.ErrorDataReceived, AddressOf KeepOutput
        s_process.BeginOutputReadLine()
        s_process.BeginErrorReadLine()
        AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf StopServer
        AddHandler AppDomain.CurrentDomain.DomainUnload, AddressOf StopServer
        ' wait until it accepts connections
        Dim swWait As Stopwatch = Stopwatch.StartNew()
        Do
            If s_process.HasExited Then
                Throw New InvalidOperationException("The SQL Server stand-in ended at start: " & String.Join(Environment.NewLine, s_output))
            End If
            Try
                Using tcClient As New TcpClient()
                    tcClient.Connect(IPAddress.Loopback, s_port)
                    Exit Do
                End Using
            Catch ex As SocketException
                If swWait.Elapsed.TotalSeconds > 60 Then Throw New TimeoutException("The SQL Server stand-in did not start: " & String.Join(Environment.NewLine, s_output))
                Thread.Sleep(100)
            End Try
        Loop
    End Sub

    Private Shared Sub KeepOutput(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        If e.Data Is Nothing Then Return
        SyncLock s_output
            If s_output.Count < 200 Then s_output.Add(e.Data)
        End SyncLock
    End Sub

    Private Shared Sub StopServer(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If s_process IsNot Nothing AndAlso Not s_process.HasExited Then
                s_process.Kill()
                s_process.WaitForExit(5000)
            End If
        Catch ex As Exception
        End Try
        Try
            If s_dataDir IsNot Nothing AndAlso Directory.Exists(s_dataDir) Then Directory.Delete(s_dataDir, True)
        Catch ex As Exception
        End Try
    End Sub
End Class
