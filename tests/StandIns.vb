' The stand-ins of stubs/ as the start command joins them: the web server on a free loopback port,
' serving files from a temporary folder, and the settings that lead the program to them.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StandIns
    Implements IDisposable

    Public Shared ReadOnly Here As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' The path goes four levels up from the test output folder to the stubs folder.
    ''' </summary>
    Public Shared ReadOnly Stubs As String = Path.GetFullPath(Path.Combine(Here, "..", "..", "..", "..", "stubs"))
    Public ReadOnly Served As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Public ReadOnly Proxy As String
    Private ReadOnly Server As Process

    Public Sub New()
        ' There is one folder per host name, and Serve writes into mail.school.example.
        Directory.CreateDirectory(Path.Combine(Served, "mail.school.example"))
        Directory.CreateDirectory(Path.Combine(Served, "thuiswerken.school.example"))
        File.Copy(Path.Combine(Here, "AutoUpdater.exe"), Path.Combine(Served, "thuiswerken.school.example", "AutoUpdater.exe"))
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        ' Port 0 lets the system choose a free loopback port, which is then given to the server.
        Dim port = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        listener.Stop()
        Server = Process.Start(New ProcessStartInfo("python3", """" & Path.Combine(Stubs, "server.py") & """ " & port & " """ & Served & """") With {.UseShellExecute = False})
        Proxy = "http://127.0.0.1:" & port
        ' Form1 runs inside the test process in FormTests, so its own web requests also need to go
        ' through the server.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy(Proxy)
        ' This waits up to 100 tries at 100 ms intervals for the server to accept a connection,
        ' then continues either way.
        For i = 1 To 100
            Try
                Using New Net.Sockets.TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    Public Sub Serve(name As String, content As String)
        ' Any existing file with the same name is replaced, so the last call before a test decides
        ' what that test receives.
        File.WriteAllText(Path.Combine(Served, "mail.school.example", name), content)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill()
        Directory.Delete(Served, True)
    End Sub

End Class
