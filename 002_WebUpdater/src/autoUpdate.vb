Imports System.Net
Imports System.IO
Imports System.Runtime.InteropServices

Public Class autoUpdate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InternetGetConnectedState from wininet.dll fills lpSFlags with connection-type bits and
    ''' returns nonzero when a connection exists; the helpers below use one or the other of these
    ''' results.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef lpSFlags As Int32, ByVal dwReserved As Int32) As Int32

    ''' <summary>
    ''' Bit masks tested against the flags that InternetGetConnectedState fills in: the LAN bit is
    ''' &amp;H2 and the modem bit is &amp;H1, so both can be set at once.
    ''' </summary>
    Private Const INTERNET_CONNECTION_LAN As Int32 = &H2
    Private Const INTERNET_CONNECTION_MODEM As Int32 = &H1
    Private Enum ConType As Integer
        LAN = 1
        MODEM = 2
        NONE = 3
        ALREADY = 4
    End Enum

    Private m_iStart As Integer = 0
    ''' <summary>
    ''' Cancel flag shared by three handlers: stopDownload_Click sets it to 1, Ftp1_TransferProgress
    ''' reads it to abort the transfer, and performUpdate_Click resets it to 0 after a cancelled
    ''' download.
    ''' </summary>
    Public cancelDown = 0
    ''' <summary>
    ''' Holds the version file name (UpdateID plus ".cfg") during CheckUpdate, then the installer
    ''' path from that file's fourth line; performUpdate_Click downloads whatever it holds at that
    ''' moment.
    ''' </summary>
    Public updateURL
    Public updateFile
    Public updateDown
    ''' <summary>
    ''' These defaults are overwritten in autoUpdate_Load from application.ver, which supplies
    ''' major, minor and build in that order.
    ''' </summary>
    Public VersionMajor = 1
    Public VersionMinor = 0
    Public VersionRevision = 0
    Public VersionBuild = 1
    Public UpdateID = ""
    Public updateAvailable As Boolean
    Public onlineCheck As Boolean
    Public updateServer = "http://www.updates.example/updater/product.update"
    Private webreq As HttpWebRequest
    Private webresp As HttpWebResponse

    ''' <summary>
    ''' The check compares joined strings, not numbers, so "1.0.1" equals "1.0.1" but "1.0.01" does
    ''' not. Any difference, including an older online version, is reported as a new version.
    ''' </summary>
    Public Sub CheckUpdate()
        updateBox.Visible = False
        CurrentVersion.Text = VersionMajor & "." & VersionMinor & "." & VersionBuild
        ' Showing the form and pumping messages before the blocking FTP calls lets the window
        ' paint while the check runs.
        Me.Show()
        Application.DoEvents()

        Try
            ' Port and passive mode come from the settings panel. A port text that is not a number
            ' fails conversion here and ends in the Catch, just like a network error.
            Ftp1.Port = ftpPortNum.Text
            Ftp1.Passive = PASVOn.Checked
            Ftp1.Connect()
            Ftp1.BackgroundTransfer = False


            updateSpeed.Text = "Checking for Update"


            Me.Refresh()
            updateURL = UpdateID & ".cfg"


            Ftp1.CD = "VERSIONS"
            ' The version file is saved as onlineVersion.cfg in the startup folder. It is then
            ' read as four lines: major, minor, revision and installer path.
            Ftp1.GetFile(updateURL, Application.StartupPath, "onlineVersion.cfg")

            Dim fsIn As New FileStream(Application.StartupPath & "\onlineVersion.cfg", System.IO.FileMode.Open)
            Dim srIn As New StreamReader(fsIn)
            Dim onlineMajor = srIn.ReadLine()
            Dim onlineMinor = srIn.ReadLine()
            Dim onlineRevision = srIn.ReadLine()
            ' Overwriting updateURL here is what hands the installer path to performUpdate_Click.
            ' A file with fewer lines leaves Nothing, since ReadLine returns Nothing at end of
            ' stream.
            updateURL = srIn.ReadLine

            srIn.Close()
            srIn = Nothing
            fsIn.Close()
            fsIn = Nothing

            Ftp1.Disconnect()
            ' The retry button is hidden only after a successful check; the Catch shows it again.
            btnCheckFor.Visible = False
            updateVersion.Text = onlineMajor & "." & onlineMinor & "." & onlineRevision

            If VersionMajor & "." & VersionMinor & "." & VersionBuild = onlineMajor & "." & onlineMinor & "." & onlineRevision Then
                MsgBox("You have the latest version of " & UpdateID, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "WebUpdater")
                performUpdate.Enabled = False
            Else
                MsgBox("A new version is available for download", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "WebUpdater")
            End If
        Catch
            ' Disconnect runs for every failure, whichever step threw, including a failed Connect.
            Ftp1.Disconnect()
            MsgBox("Error: Please check connection and settings, and try again", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "WebUpdater")
            btnCheckFor.Visible = True
        End Try

    End Sub

    Private Sub ignoreUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ignoreUpdate.Click
        ' Disposing closes the form without downloading anything.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The buttons are disabled first so that no second download or close can start during the
    ''' blocking GetFile. Whether the download was cancelled is known only after GetFile returns.
    ''' </summary>
    Private Sub performUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles performUpdate.Click
        ignoreUpdate.Enabled = False
        performUpdate.Enabled = False
        stopDownload.Visible = True
        updateBox.Visible = True
        updateBox.BringToFront()
        Me.Refresh()

        Try
            updateSpeed.Text = "Connecting..."
            Me.Refresh()
            Ftp1.Port = ftpPortNum.Text
            Ftp1.Passive = PASVOn.Checked
            Ftp1.Connect()
            Ftp1.BackgroundTransfer = False

            updateSpeed.Text = "Downloading..."
            stopDownload.Visible = True
            Me.Refresh()
            Ftp1.GetFile(updateURL, Application.StartupPath, "update.exe")

            ' cancelDown is 1 only if Stop was clicked during a progress event. This branch clears
            ' the flag and restores the buttons so the user can try again.
            If cancelDown = 1 Then
                cancelDown = 0
                updateSpeed.Text = ""
                stopDownload.Visible = False
                installUpdate.Visible = False
                ignoreUpdate.Enabled = True
                performUpdate.Visible = True
                performUpdate.Enabled = True
                MsgBox("Download cancelled", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "WebUpdater")
            Else
                ' On success the install button becomes the only way forward.
                updateSpeed.Text = "Complete"
                performUpdate.Visible = False
                installUpdate.Visible = True
                stopDownload.Visible = False
                MsgBox("Download completed successfully, please close the application before attempting to install the update", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "WebUpdater")

            End If
            Ftp1.Disconnect()
        Catch
            Ftp1.Disconnect()
            ' Any failure while connecting or downloading lands here and re-enables both choices.
            MsgBox("Cannot find updated file, please try again later", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, UpdateID & " - Web Update")
            ignoreUpdate.Enabled = True
            performUpdate.Enabled = True
            updateBox.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' Reads UpdateID from the first line of update.cfg and the version from application.ver. It
    ''' ends the program with End if either file is missing, then starts the check straight away.
    ''' </summary>
    Private Sub autoUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If IO.File.Exists(Application.StartupPath & "\update.cfg") = True Then
            Dim fsIn As New FileStream(Application.StartupPath & "\update.cfg", System.IO.FileMode.Open)
            Dim srIn As New StreamReader(fsIn)
            UpdateID = srIn.ReadLine
            srIn.Close()
            srIn = Nothing
            fsIn.Close()
            fsIn = Nothing
        Else
            MsgBox("Error in Updater: Cannot locate application information, reinstall application", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Auto Updater")
            End

        End If
        ' The three lines become major, minor and build and stay strings, which is why CheckUpdate
        ' compares them as text.
        If IO.File.Exists(Application.StartupPath & "\application.ver") = True Then
            Dim fsIn As New FileStream(Application.StartupPath & "\application.ver", System.IO.FileMode.Open)
            Dim srIn As New StreamReader(fsIn)
            VersionMajor = srIn.ReadLine()
            VersionMinor = srIn.ReadLine()
            VersionBuild = srIn.ReadLine()
            srIn.Close()
            srIn = Nothing
            fsIn.Close()
            fsIn = Nothing
        Else
            MsgBox("Error in Updater: Cannot locate application information, reinstall application", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Auto Updater")
            End
        End If

        updateTag.Text = UpdateID & " Web Update"
        CheckUpdate()
    End Sub

    ''' <summary>
    ''' Only sets the flag; the transfer itself is stopped by Ftp1_TransferProgress on its next
    ''' event.
    ''' </summary>
    Private Sub stopDownload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles stopDownload.Click
        cancelDown = 1
        updateBox.Visible = False
    End Sub

    ''' <summary>
    ''' Starts the downloaded update.exe from the startup folder, then ends this process immediately
    ''' with End.
    ''' </summary>
    Private Sub installUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles installUpdate.Click
        MsgBox("Please ensure you have quit the application you are updating before proceeding", MsgBoxStyle.Information, "AutoBackup")
        System.Diagnostics.Process.Start(Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "update.exe")
        End
    End Sub

    ''' <summary>
    ''' Ignores the API's return value and tests only the LAN bit of the flags.
    ''' </summary>
    Private Function ViaLAN() As Boolean
        Dim dwFlags As Int32

        'Call the API with a holder for the result
        InternetGetConnectedState(dwFlags, 0)

        'Get the boolean result
        Return CBool(dwFlags And INTERNET_CONNECTION_LAN)
    End Function

    Private Function ViaModem() As Boolean
        Dim dwFlags As Int32
        'Call the API with a holder for the result
        InternetGetConnectedState(dwFlags, 0)

        'Get the boolean result
        Return CBool(dwFlags And INTERNET_CONNECTION_MODEM)
    End Function

    ''' <summary>
    ''' Uses the API's return value instead of the flags: nonzero means some connection exists.
    ''' </summary>
    Public Function Online() As Boolean
        Dim lpSFlags As Int32
        Online = CBool(InternetGetConnectedState(lpSFlags, 0))
    End Function

    ''' <summary>
    ''' Untyped, so it returns an Object holding "online" or "offline".
    ''' </summary>
    Public Function connected()
        If Online() Then
            connected = "online"
        Else
            connected = "offline"
        End If
    End Function

    ''' <summary>
    ''' Modem is tested first, so "Modem" wins when both bits are set. Each helper makes its own API
    ''' call.
    ''' </summary>
    Public Function connectionType()
        If ViaModem() Then
            connectionType = "Modem"
        ElseIf ViaLAN() Then
            connectionType = "Lan"
        Else
            connectionType = "Unknown"
        End If
    End Function

    ''' <summary>
    ''' TickCount is milliseconds since system start. CInt rounds half to even, so 2500 ms gives 2
    ''' and 3500 ms gives 4.
    ''' </summary>
    Private Function GetSeconds() As Integer
        GetSeconds = CInt(Environment.TickCount / 1000)
    End Function

    ''' <summary>
    ''' Raised repeatedly during GetFile. The bar maximum is set before the value, and the Try
    ''' absorbs a value the bar rejects. For example, 51200 of 102400 bytes shows "50/100Kb". The
    ''' closing DoEvents is what lets a Stop click be handled mid-download, and setting e.Cancel
    ''' then aborts the transfer.
    ''' </summary>
    Private Sub Ftp1_TransferProgress(ByVal sender As System.Object, ByVal e As DevPower.Net.Ftp.TransferProgressEventArgs) Handles Ftp1.TransferProgress
        downloadProgress.Maximum = e.TotalBytes
        Try
            downloadProgress.Value = e.TransferredBytes
        Catch
        End Try
        updateSpeed.Text = CInt(e.TransferredBytes / 1024) & "/" & CInt(e.TotalBytes / 1024) & "Kb"

        If cancelDown = 1 Then
            performUpdate.Visible = True
            downloadProgress.Value = 0
            e.Cancel = True
        End If
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' The button text doubles as the toggle state: "Back" means the settings panel is in front.
    ''' </summary>
    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        If btnSettings.Text <> "Back" Then
            settingsBox.BringToFront()
            btnSettings.Text = "Back"
        Else
            settingsBox.SendToBack()
            btnSettings.Text = "Settings"
        End If
    End Sub

    ''' <summary>
    ''' Reruns the full check, picking up any changed port or passive setting.
    ''' </summary>
    Private Sub btnCheckFor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckFor.Click
        Application.DoEvents()
        CheckUpdate()
    End Sub
End Class
