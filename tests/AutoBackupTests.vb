Imports AutoExtract

''' <summary>
''' The AutoBackup collection shares one AutoBackupStart fixture, so these tests run one after
''' another against the single program start and its settings files.
''' </summary>
<Collection("AutoBackup")>
Public Class AutoBackupTests
    <Fact>
    Public Sub StartReadsSettingsAndRunsInEvaluationMode()
        Dim form = mainForm
        UI.Run(Sub()
                   Dim area = Screen.GetWorkingArea(form)
                   ' Placed bottom-right by Sub main (with the width the form had before it was scaled).
                   Assert.Equal(area.Bottom, form.Bottom)
                   ' A left edge past half the working area's width puts the form on the
                   ' right-hand side.
                   Assert.True(form.Left > area.Width / 2)
                   Assert.Equal("AutoBackup - Evaluation", form.Text)
                   ' The evaluation copy is expected to fix copies at 2 and the sync time at 10,
                   ' with both controls locked.
                   Assert.Equal("2", form.numberOfCopies.Text)
                   Assert.False(form.numberOfCopies.Enabled)
                   Assert.Equal("10", form.SyncTime.Text)
                   Assert.False(form.SyncTime.Enabled)
                   Assert.Equal("Unlicenced", LicencedTo)
                   Assert.Equal("EVALUATION", serialNumber)
                   Assert.Equal(AutoBackupStart.Source, form.txt_watchpath.Text)
                   Assert.Contains(".tmp", form.exclusions.Items.Cast(Of String)())
                   ' Start Monitoring on run was set, so the Stop button is the live one.
                   Assert.True(form.stopbutton.Enabled)
                   Assert.False(form.StartButton.Enabled)
               End Sub)
        ' The welcome balloon shows once: the start saves it off.
        Assert.Contains("welcomeTip=False", File.ReadAllLines(AutoBackupStart.Setting("autobackup.cfg")))
    End Sub

    <Fact>
    Public Sub LicenceWithAnotherNamesSerialStaysEvaluation()
        ' The file has the three lines checkLicence reads, but its serial is not the one derived
        ' from this name.
        File.WriteAllLines(AutoBackupStart.Setting("licence.key"), {"Jane Doe", "Doe Ltd", "AB-0000000000000000"})
        Try
            Dim check As New security()
            Assert.Equal("Eval", check.checkLicence())
            ' A rejected licence leaves username at its empty start value.
            Assert.Equal("", check.getUsername())
        Finally
            File.Delete(AutoBackupStart.Setting("licence.key"))
        End Try
        ' With the file gone, checkLicence returns Eval at its missing-file check before reading
        ' anything.
        Assert.Equal("Eval", New security().checkLicence())
    End Sub

    <Fact>
    Public Sub TrayAboutShowsTheLicensee()
        Dim form = mainForm
        UI.Run(Sub()
                   form.MenuItem2.PerformClick()
                   ' The menu click must open exactly one about window; Single throws when none or
                   ' several are open.
                   Dim window = Application.OpenForms.OfType(Of about)().Single()
                   Assert.Equal("Unlicenced", window.licencedTo.Text)
                   window.Close()
               End Sub)
    End Sub
End Class
