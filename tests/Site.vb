Option Strict On
Option Explicit On

Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Net.Sockets

''' <summary>
''' Starts the site the way the README does, on ports of its own, requests the example page once,
''' and stops all it started.
''' </summary>
Public NotInheritable Class Site
    Implements IDisposable

    ''' <summary>
    ''' The bash process running start-site; Dispose kills it together with every process it
    ''' spawned.
    ''' </summary>
    Private ReadOnly server As Process

    Public ReadOnly Client As New HttpClient()

    Public ReadOnly Root As String

    Public ReadOnly Page As String

    Public Sub New()
        Dim folder = AppContext.BaseDirectory
        ' Climbs parent folders from the test output directory until one holds the start-site
        ' script.
        Do Until File.Exists(Path.Combine(folder, "start-site"))
            folder = Path.GetDirectoryName(folder)
        Loop
        Dim port = FreePort()
        ' Both ports come from FreePort; only the first is used for requests, and the second is
        ' just handed to the script.
        server = Process.Start(New ProcessStartInfo("bash", {Path.Combine(folder, "start-site"), port.ToString(), FreePort().ToString()}))
        Root = "http://127.0.0.1:" & port & "/MIMA_ASP/"
        ' The server may take a while to come up, so the page is requested every half second for
        ' up to two minutes.
        Dim deadline = DateTime.Now.AddSeconds(120)
        Do
            Try
                ' A failed request is retried while the deadline is ahead; after it the filter no
                ' longer matches and the AggregateException leaves the constructor.
                Page = Client.GetStringAsync(Root & "Default.aspx").Result
            Catch ex As AggregateException When DateTime.Now < deadline
                Threading.Thread.Sleep(500)
            End Try
        Loop While Page Is Nothing
    End Sub

    Private Shared Function FreePort() As Integer
        ' Port 0 makes the system pick an unused loopback port, which is read back and released at
        ' once.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill(True)
        Client.Dispose()
    End Sub
End Class
