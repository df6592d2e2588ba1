Imports WebUpdater

<Collection("WebUpdater")>
Public Class WebUpdaterTests
    ''' <summary>
    ''' The collection fixture gives every test in this class one shared update server, and each
    ''' test gets a fresh class instance, so this constructor runs before every test.
    ''' </summary>
    Private ReadOnly server As UpdateServer
    ''' <summary>
    ''' The download lands in the startup folder. It is deleted before each test so that content,
    ''' size and existence checks see only that test's transfer.
    ''' </summary>
    Private ReadOnly downloaded As String = Path.Combine(Application.StartupPath, "update.exe")

    Public Sub New(ByVal updateServer As UpdateServer)
        server = updateServer
        ' Tests change the shared server's online version, so each one first resets it to 1.1.0,
        ' which is newer than the product's 1.0.040605, and serves the real AutoExtract.exe.
        server.SetOnlineVersion("1", "1", "0", "AutoExtract.exe")
        File.Delete(downloaded)
    End Sub

    ''' <summary>Creates the updater with the given port in its Settings panel, and shows it (the check runs on load).</summary>
    Private Function StartUpdater(ByRef boxes As List(Of String), Optional ByVal port As Integer = 0) As autoUpdate
        Dim updater As autoUpdate = Nothing
        boxes = UI.Run(Sub()
                           updater = New autoUpdate()
                           ' A port of 0 selects the running server's port. Any other value is
                           ' written into the Settings panel as given, which lets a test point the
                           ' updater at a dead port.
                           updater.ftpPortNum.Text = If(port = 0, server.Port, port)
                           updater.Show()
                       End Sub)
        Return updater
    End Function

    <Fact>
    Public Sub StartReadsTheProductAndFindsANewerVersion()
        Dim boxes As List(Of String) = Nothing
        Dim updater = StartUpdater(boxes)
        Assert.Equal({"A new version is available for download"}, boxes)
        UI.Run(Sub()
                   Assert.Equal("AutoBackup Web Update", updater.updateTag.Text)
                   ' This is the product's own version. Compared with the online 1.1.0 it is
                   ' older, which is why the download button is enabled.
                   Assert.Equal("1.0.040605", updater.CurrentVersion.Text)
                   Assert.Equal("1.1.0", updater.updateVersion.Text)
                   Assert.True(updater.performUpdate.Enabled)
                   ' Ignoring the update closes the shown form, and a form shown modelessly is
                   ' disposed when it closes.
                   updater.ignoreUpdate.PerformClick()
                   Assert.True(updater.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub SameVersionOnlineDisablesDownload()
        ' The online version equals the current 1.0.040605, so the check reports the latest
        ' version and leaves the download disabled.
        server.SetOnlineVersion("1", "0", "040605", "AutoExtract.exe")
        Dim boxes As List(Of String) = Nothing
        Dim updater = StartUpdater(boxes)
        Assert.Equal({"You have the latest version of AutoBackup"}, boxes)
        UI.Run(Sub()
                   Assert.Equal("1.0.040605", updater.updateVersion.Text)
                   Assert.False(updater.performUpdate.Enabled)
                   updater.Dispose()
               End Sub)
    End Sub

    <Fact>
    Public Sub FailedConnectionRetriesWithThePortFromSettings()
        Dim boxes As List(Of String) = Nothing
        ' FreePort returns a port that had no listener when it was probed, so the check on load
        ' fails to connect.
        Dim updater = StartUpdater(boxes, UpdateServer.FreePort())
        Assert.Equal({"Error: Please check connection and settings, and try again"}, boxes)
        UI.Run(Sub()
                   Assert.True(updater.btnCheckFor.Visible)
                   updater.btnSettings.PerformClick()
                   Assert.Equal("Back", updater.btnSettings.Text)
                   ' Index 0 in the control collection means the settings panel was brought to the
                   ' front of the z-order.
                   Assert.Equal(0, updater.Controls.GetChildIndex(updater.settingsBox))
                   ' The working port is entered while the panel is open. Clicking again closes
                   ' the panel, and the retry below uses the new port.
                   updater.ftpPortNum.Text = server.Port
                   updater.btnSettings.PerformClick()
                   Assert.Equal("Settings", updater.btnSettings.Text)
               End Sub)
        Assert.Equal({"A new version is available for download"}, UI.Run(Sub() updater.btnCheckFor.PerformClick()))
        UI.Run(Sub()
                   Assert.False(updater.btnCheckFor.Visible)
                   updater.Dispose()
               End Sub)
    End Sub

    <Fact>
    Public Sub DownloadFetchesTheUpdateWithProgress()
        Dim boxes As List(Of String) = Nothing
        Dim updater = StartUpdater(boxes)
        Dim counters As New List(Of String)
        ' Each progress event records the speed label. The last entry must show the whole file
        ' transferred.
        UI.Run(Sub() AddHandler updater.Ftp1.TransferProgress, Sub(sender, e) counters.Add(updater.updateSpeed.Text))
        Assert.Equal({"Download completed successfully, please close the application before attempting to install the update"}, UI.Run(Sub() updater.performUpdate.PerformClick()))
        Assert.Equal(File.ReadAllBytes(Path.Combine(Application.StartupPath, "AutoExtract.exe")), File.ReadAllBytes(downloaded))
        ' CInt rounds half to even. A 10,752-byte file gives 10.5 Kb, which becomes 10, so the
        ' expected text is "10/10Kb".
        Dim total = CInt(New FileInfo(downloaded).Length / 1024)
        Assert.Equal(total & "/" & total & "Kb", counters.Last())
        UI.Run(Sub()
                   Assert.Equal(updater.downloadProgress.Maximum, updater.downloadProgress.Value)
                   Assert.True(updater.installUpdate.Visible)
                   Assert.False(updater.performUpdate.Visible)
                   updater.Dispose()
               End Sub)
    End Sub

    <Fact>
    Public Sub StopDownloadCancelsTheTransfer()
        Dim boxes As List(Of String) = Nothing
        Dim updater = StartUpdater(boxes)
        ' Stop is clicked at the first progress event where it is visible, so the transfer ends
        ' part-way.
        UI.Run(Sub() AddHandler updater.Ftp1.TransferProgress, Sub(sender, e) If updater.stopDownload.Visible Then updater.stopDownload.PerformClick())
        Assert.Equal({"Download cancelled"}, UI.Run(Sub() updater.performUpdate.PerformClick()))
        ' A cancelled transfer leaves a partial file, which is shorter than the source.
        Assert.True(New FileInfo(downloaded).Length < New FileInfo(Path.Combine(Application.StartupPath, "AutoExtract.exe")).Length)
        UI.Run(Sub()
                   Assert.True(updater.performUpdate.Enabled)
                   Assert.False(updater.installUpdate.Visible)
                   updater.Dispose()
               End Sub)
    End Sub

    <Fact>
    Public Sub MissingUpdateFileIsReported()
        ' The server has no file by this name, so the version check still succeeds but the
        ' download fails.
        server.SetOnlineVersion("1", "1", "0", "missing.exe")
        Dim boxes As List(Of String) = Nothing
        Dim updater = StartUpdater(boxes)
        Assert.Equal({"Cannot find updated file, please try again later"}, UI.Run(Sub() updater.performUpdate.PerformClick()))
        ' A failed download must not leave a file behind.
        Assert.False(File.Exists(downloaded))
        UI.Run(Sub()
                   Assert.True(updater.performUpdate.Enabled)
                   updater.Dispose()
               End Sub)
    End Sub
End Class
