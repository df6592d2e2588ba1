Imports System.Net.Sockets

''' <summary>
''' Starts the local update server (stubs/ftpserver.py) on a free port of 127.0.0.1, serving a fresh
''' folder whose update is a copy of the built AutoExtract.exe, and points the FTP stand-in at it.
''' </summary>
Public Class UpdateServer
    Implements IDisposable

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "update-server-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Port As Integer
    Private ReadOnly server As Process

    Public Sub New()
        Port = FreePort()
        Dim script = Path.GetFullPath(Path.Combine(Application.StartupPath, "../../../../stubs/ftpserver.py"))
        server = Process.Start(New ProcessStartInfo("/usr/bin/python3", String.Join(" ", script, Root, Port, Path.Combine(Application.StartupPath, "AutoExtract.exe"))) With {.UseShellExecute = False, .RedirectStandardError = True})
        server.BeginErrorReadLine()
        Environment.SetEnvironmentVariable("WEBUPDATER_FTP_SERVER", "127.0.0.1")
        For attempt = 1 To 50
            Try
                Using client As New TcpClient("127.0.0.1", Port)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>A port of 127.0.0.1 that nothing listens on.</summary>
    Public Shared Function FreePort() As Integer
        Dim probe As New TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
    End Function

    Public Sub SetOnlineVersion(ByVal major As String, ByVal minor As String, ByVal revision As String, ByVal updateFile As String)
        File.WriteAllLines(Path.Combine(Root, "VERSIONS", "AutoBackup.cfg"), {major, minor, revision, updateFile})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
    End Sub
End Class

<CollectionDefinition("WebUpdater")>
Public Class WebUpdaterCollection
    Implements ICollectionFixture(Of UpdateServer)
End Class
