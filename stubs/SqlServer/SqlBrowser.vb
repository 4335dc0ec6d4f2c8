' Stand-in for Microsoft SQL Server: the SQL Server Browser (SSRP on UDP 1434 at 127.0.0.1), which tells a
' client asking for a named instance such as (local)\NAME the TCP port the stand-in listens on.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Answers browser requests on a background thread from a socket bound to loopback only, unlike the
''' real service, which listens on all interfaces.
''' </summary>
Public Class SqlBrowser
    Private ReadOnly _server As Server
    Private ReadOnly _udp As UdpClient

    Public Sub New(server As Server, port As Integer)
        _server = server
        _udp = New UdpClient(New IPEndPoint(IPAddress.Loopback, port))
    End Sub

    Public Sub Start()
        Dim t As New Threading.Thread(AddressOf Run) With {.IsBackground = True, .Name = "sql-browser"}
        t.Start()
    End Sub

    Private Function Knows(instance As String) As Boolean
        ' with no --instance given, any instance name is this server
        Return _server.Instances.Count = 0 OrElse _server.Instances.Any(Function(i) i.Equals(instance, StringComparison.OrdinalIgnoreCase))
    End Function

    Private Function Describe(instance As String) As String
        ' Every instance gets one fixed version and this process's single TCP port, unlike the
        ' real browser, which reports each instance's own version and port.
        Return "ServerName;" & _server.MachineName & ";InstanceName;" & instance.ToUpperInvariant() & ";IsClustered;No;Version;15.0.2000.5;tcp;" & _server.Port & ";;"
    End Function

    Private Sub Run()
        Do
            Dim remote As New IPEndPoint(IPAddress.Any, 0)
            Dim req As Byte()
            Try
                req = _udp.Receive(remote)
            Catch ex As SocketException
                Continue Do
            Catch ex As ObjectDisposedException
                Return
            End Try
            If req.Length = 0 Then Continue Do
            Dim text As String = Nothing
            Select Case req(0)
                Case 2, 3 ' CLNT_BCAST_EX / CLNT_UCAST_EX: every instance
                    Dim names = If(_server.Instances.Count = 0, New List(Of String) From {"MSSQLSERVER"}, _server.Instances)
                    text = String.Concat(names.Select(Function(n) Describe(n)))
                Case 4 ' CLNT_UCAST_INST: one instance, name NUL-terminated
                    Dim name = Encoding.ASCII.GetString(req, 1, req.Length - 1).TrimEnd(ChrW(0))
                    If Knows(name) Then text = Describe(name)
            End Select
            If _server.Trace Then Console.Error.WriteLine("browser request 0x" & Hex(req(0)) & " from " & remote.ToString() & If(text Is Nothing, " (no answer)", " -> " & text))
            If text Is Nothing Then Continue Do
            Dim body = Encoding.ASCII.GetBytes(text)
            Dim resp(body.Length + 2) As Byte
            resp(0) = 5 ' SVR_RESP
            resp(1) = CByte(body.Length And &HFF)
            resp(2) = CByte((body.Length >> 8) And &HFF)
            Array.Copy(body, 0, resp, 3, body.Length)
            Try
                _udp.Send(resp, resp.Length, remote)
            Catch ex As SocketException
            End Try
        Loop
    End Sub
End Class
