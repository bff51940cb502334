''' <summary>
''' Starts the licence server stand-in from stubs/ on a free loopback port, points the program's
''' server, help and connection-check settings at it, and puts the desktop stand-ins first on PATH.
''' </summary>
Public Class LicenceServerFixture
    Implements IDisposable
    Private ReadOnly server As Process

    Public Sub New()
        Dim stubs = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs"))
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        server = Process.Start(New ProcessStartInfo("mono", Path.Combine(stubs, "LicenseServer", "bin", "Debug", "net48", "LicenseServer.exe") & " " & port) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        server.StandardOutput.ReadLine()
        Web.LicenseServer = "http://127.0.0.1:" & port & "/UserManagement"
        Web.HelpServer = "http://127.0.0.1:" & port & "/help"
        Web.ConnectionCheckHost = "127.0.0.1"
        Environment.SetEnvironmentVariable("PATH", Path.Combine(stubs, "bin") & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
        Web.LicenseServer = My.Settings.LicenseServer
        Web.HelpServer = My.Settings.HelpServer
        Web.ConnectionCheckHost = My.Settings.ConnectionCheckHost
    End Sub
End Class
