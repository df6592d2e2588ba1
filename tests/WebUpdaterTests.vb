Imports WebUpdater

<Collection("WebUpdater")>
Public Class WebUpdaterTests
    Private ReadOnly server As UpdateServer

    Public Sub New(ByVal updateServer As UpdateServer)
        server = updateServer
        server.SetOnlineVersion("1", "1", "0", "AutoExtract.exe")
    End Sub

    ''' <summary>Creates the updater with the server's port in its Settings panel, and shows it.</summary>
    Private Function StartUpdater(ByRef boxes As List(Of String)) As autoUpdate
        Dim updater As autoUpdate = Nothing
        boxes = UI.Run(Sub()
                           updater = New autoUpdate()
                           updater.ftpPortNum.Text = server.Port
                           updater.Show()
                       End Sub)
        Return updater
    End Function

    <Fact>
    Public Sub StartReadsTheProductAndChecksForANewerVersion()
        Dim boxes As List(Of String) = Nothing
        Dim updater = StartUpdater(boxes)
        Assert.Equal({"A new version is available for download"}, boxes)
        UI.Run(Sub()
                   Assert.Equal("AutoBackup", updater.UpdateID)
                   Assert.Equal("AutoBackup Web Update", updater.updateTag.Text)
                   Assert.Equal("1.0.040605", updater.CurrentVersion.Text)
                   Assert.Equal("1.1.0", updater.updateVersion.Text)
                   Assert.True(updater.performUpdate.Enabled)
                   updater.Dispose()
               End Sub)
    End Sub
End Class
