' Stand-in for Microsoft SQL Server: the program's entry. Serves TDS on 127.0.0.1 (default port 1433) with
' one SQLite file per database in a data folder, answers SQL Browser requests on UDP 1434, or runs T-SQL
' script files straight into a database (as sqlcmd would, GO separating batches).
'   dotnet SqlServer.dll [--data DIR] [--port N] [--instance NAME] [--browser-port N|--no-browser] [--trace]
'                        [--parent-pid PID]   (stops when that process has ended)
'   dotnet SqlServer.dll --data DIR --run-script DB file.sql...
'   dotnet SqlServer.dll --data DIR --create-db NAME --scripts DIR
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

Module Program

    Function Main(args As String()) As Integer
        Dim dataDir = Path.Combine(Directory.GetCurrentDirectory(), "data")
        Dim port = 1433
        Dim browserPort = 1434
        Dim instances As New List(Of String)
        Dim trace = False
        Dim runDb As String = Nothing
        Dim files As New List(Of String)
        Dim createDb As String = Nothing
        Dim scriptsDir As String = Nothing
        Dim parentPid = 0
        Dim i = 0
        Try
            While i < args.Length
                Dim a = args(i)
                Select Case a
                    Case "--data" : i += 1 : dataDir = args(i)
                    Case "--port" : i += 1 : port = Integer.Parse(args(i))
                    Case "--instance" : i += 1 : instances.AddRange(args(i).Split(","c).Where(Function(x) x.Length > 0))
                    Case "--browser-port" : i += 1 : browserPort = Integer.Parse(args(i))
                    Case "--no-browser" : browserPort = 0
                    Case "--trace" : trace = True
                    Case "--parent-pid" : i += 1 : parentPid = Integer.Parse(args(i))
                    Case "--run-script"
                        i += 1 : runDb = args(i)
                        While i + 1 < args.Length AndAlso Not args(i + 1).StartsWith("--")
                            i += 1 : files.Add(args(i))
                        End While
                    Case "--create-db" : i += 1 : createDb = args(i)
                    Case "--scripts" : i += 1 : scriptsDir = args(i)
                    Case "-h", "--help"
                        Usage()
                        Return 0
                    Case Else
                        Console.Error.WriteLine("unknown argument: " & a)
                        Usage()
                        Return 2
                End Select
                i += 1
            End While
        Catch ex As Exception When TypeOf ex Is IndexOutOfRangeException OrElse TypeOf ex Is FormatException
            Usage()
            Return 2
        End Try

        Dim server As New Server(dataDir, port) With {.Trace = trace}
        server.Instances.AddRange(instances)
        If runDb IsNot Nothing Then Return ScriptRunner.RunFiles(server, runDb, files)
        If createDb IsNot Nothing Then
            If scriptsDir Is Nothing Then Usage() : Return 2
            Return ScriptRunner.CreateDatabase(server, createDb, scriptsDir)
        End If
        If parentPid > 0 Then WatchParent(parentPid)
        Return Serve(server, browserPort)
    End Function

    ''' <summary>Ends this server once the process that started it (a test run) has gone.</summary>
    Private Sub WatchParent(pid As Integer)
        Dim t As New Threading.Thread(Sub()
                                          Do
                                              Threading.Thread.Sleep(1000)
                                              Try
                                                  If Process.GetProcessById(pid).HasExited Then Environment.Exit(0)
                                              Catch ex As ArgumentException
                                                  Environment.Exit(0)
                                              Catch ex As InvalidOperationException
                                                  Environment.Exit(0)
                                              End Try
                                          Loop
                                      End Sub) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub Usage()
        Console.Error.WriteLine("usage: SqlServer [--data DIR] [--port N] [--instance NAME] [--browser-port N | --no-browser] [--trace] [--parent-pid PID]")
        Console.Error.WriteLine("       SqlServer --data DIR --run-script DB file.sql...")
        Console.Error.WriteLine("       SqlServer --data DIR --create-db NAME --scripts DIR")
    End Sub

    Private Function Serve(server As Server, browserPort As Integer) As Integer
        ' Binds only to the loopback address, whereas SQL Server with TCP enabled listens on all
        ' of the machine's addresses by default, so clients on other hosts cannot connect here.
        Dim listener As New TcpListener(IPAddress.Loopback, server.Port)
        listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        listener.Start()
        If browserPort > 0 Then
            Try
                Dim browser As New SqlBrowser(server, browserPort)
                browser.Start()
            Catch ex As SocketException
                Console.Error.WriteLine("SQL Browser not started (UDP " & browserPort & "): " & ex.Message)
            End Try
        End If
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & server.Port & ", data in " & server.DataDir)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim conn As New TdsConnection(server, client)
            Dim t As New Threading.Thread(AddressOf conn.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Function
End Module
