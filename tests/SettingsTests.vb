Imports AutoExtract

''' <summary>Settings, exclusions, the queue's Remove Item and the Updates button.</summary>
<Collection("AutoBackup")>
Public Class SettingsTests
    ''' <summary>
    ''' The main form that the shared start created; each test restores what it changes.
    ''' </summary>
    Private ReadOnly form As AutoBackup = mainForm

    ''' <summary>Reads the saved files into a second form, as the next start does.</summary>
    Private Sub NextStart(ByVal check As Action(Of AutoBackup))
        ' This second form is never started; getPrefs fills it from the saved files, so the check
        ' sees only what was written.
        Dim fresh As New AutoBackup()
        Try
            fresh.getPrefs()
            check(fresh)
        Finally
            ' The fresh form has its own tray icon, which the fixture's Dispose would not remove,
            ' so it goes before the form is disposed.
            fresh.NotifyIconEx.Remove()
            fresh.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub SavedSettingsAreReadBackAtTheNextStart()
        UI.Run(Sub()
                   form.renameConvention.Text = "filename.bk0000.ext"
                   form.logfile.Checked = False
                   form.delOnDel.Checked = False
                   form.startMonOnRun.Checked = False
                   Try
                       form.savePrefs()
                       NextStart(Sub(fresh)
                                     Assert.Equal(AutoBackupStart.Source, fresh.txt_watchpath.Text)
                                     Assert.Equal(AutoBackupStart.Backup, fresh.saveFolder.Text)
                                     Assert.Equal("filename.bk0000.ext", fresh.renameConvention.Text)
                                     ' Values that were left alone come back as the evaluation
                                     ' copy's 2 copies and 10 minutes.
                                     Assert.Equal(2D, fresh.numberOfCopies.Value)
                                     Assert.Equal(10D, fresh.SyncTime.Value)
                                     Assert.False(fresh.logfile.Checked)
                                     Assert.False(fresh.delOnDel.Checked)
                                     Assert.False(fresh.startMonOnRun.Checked)
                                     Assert.False(fresh.startBalloon.Checked)
                                 End Sub)
                   Finally
                       ' Logging and start-on-run are restored and saved again because later tests
                       ' and starts read the same settings file; BackupTests' constructor resets
                       ' the convention and delOnDel.
                       form.logfile.Checked = True
                       form.startMonOnRun.Checked = True
                       form.savePrefs()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub ExclusionsAreAddedSelectedRemovedAndSaved()
        UI.Run(Sub()
                   form.TabControl2.SelectedTab = form.TabPage1
                   Dim count = form.exclusions.Items.Count
                   form.newEx.Text = ""
                   ' Adding with an empty text box leaves the list unchanged.
                   form.PowerButton2.PerformClick()
                   Assert.Equal(count, form.exclusions.Items.Count)

                   form.newEx.Text = "cache"
                   form.PowerButton2.PerformClick()
                   form.newEx.Text = ""
                   ' Selecting an exclusion copies its text into newEx.
                   form.exclusions.SelectedItem = "cache"
                   Assert.Equal("cache", form.newEx.Text)
                   form.savePrefs()
                   NextStart(Sub(fresh) Assert.Contains("cache", fresh.exclusions.Items.Cast(Of String)()))

                   ' PowerButton3 removes the selected exclusion and clears newEx.
                   form.PowerButton3.PerformClick()
                   Assert.DoesNotContain("cache", form.exclusions.Items.Cast(Of String)())
                   Assert.Equal("", form.newEx.Text)
                   form.savePrefs()
                   NextStart(Sub(fresh) Assert.DoesNotContain("cache", fresh.exclusions.Items.Cast(Of String)()))
               End Sub)
    End Sub

    <Fact>
    Public Sub RemoveItemTakesTheSelectedRowOutOfTheQueue()
        Dim first = Path.Combine(AutoBackupStart.Source, "first.txt")
        Dim second = Path.Combine(AutoBackupStart.Source, "second.txt")
        UI.Run(Sub()
                   form.addFile(first)
                   form.addFile(second)
                   ' Only the first row is selected, so Remove Item must leave the second in
                   ' place.
                   form.fileList.Items.Cast(Of ListViewItem)().First(Function(row) row.SubItems(1).Text = first).Selected = True
                   form.btnRemoveItem.PerformClick()
                   Dim queued = form.fileList.Items.Cast(Of ListViewItem)().Select(Function(row) row.SubItems(1).Text).ToList()
                   Assert.DoesNotContain(first, queued)
                   Assert.Contains(second, queued)
                   ' The queue is cleared so these never-written paths are not synced by a later
                   ' test.
                   form.fileList.Items.Clear()
               End Sub)
    End Sub

    <Fact>
    Public Sub UpdatesWithoutTheUpdaterShowsTheErrorBox()
        Dim updater = AutoBackupStart.Setting("WebUpdater.exe")
        ' Moving the updater aside from the startup folder makes checkUpdates show its error box;
        ' Finally moves it back for later tests.
        File.Move(updater, updater & ".away")
        Try
            Assert.Equal({"Cannot locate Web Update Module please reinstall application"}, UI.Run(Sub()
                                                                                                         form.TabControl2.SelectedTab = form.TabPage5
                                                                                                         form.checkUpdates.PerformClick()
                                                                                                     End Sub))
        Finally
            File.Move(updater & ".away", updater)
        End Try
    End Sub
End Class
