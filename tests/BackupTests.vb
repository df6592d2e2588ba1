Imports AutoExtract

''' <summary>Monitoring, queueing and syncing through AutoBackup's own controls.</summary>
<Collection("AutoBackup")>
Public Class BackupTests
    ''' <summary>
    ''' Each test here works on the one form that the shared start created, so the queue, exclusions
    ''' and settings carry over from test to test.
    ''' </summary>
    Private ReadOnly form As AutoBackup = mainForm

    ''' <summary>
    ''' Before each test: TabPage4 is selected, monitoring is started if stopped, and the rename
    ''' convention, delete-on-delete and logging that other tests change are reset.
    ''' </summary>
    Public Sub New()
        UI.Run(Sub()
                   form.TabControl2.SelectedTab = form.TabPage4
                   ' StartButton is enabled only while monitoring is stopped, so this never
                   ' restarts a running watcher.
                   If form.StartButton.Enabled Then form.StartButton.PerformClick()
                   form.renameConvention.Text = "filename.ext.bk0000"
                   form.delOnDel.Checked = True
                   form.logfile.Checked = True
               End Sub)
    End Sub

    ''' <summary>Writes a file under the source folder; a new folder is given a moment to be watched first.</summary>
    Private Function SourceFile(ByVal relative As String, ByVal content As String) As String
        Dim name = Path.Combine(AutoBackupStart.Source, relative)
        If Not Directory.Exists(Path.GetDirectoryName(name)) Then
            Directory.CreateDirectory(Path.GetDirectoryName(name))
            Threading.Thread.Sleep(1500)
        End If
        ' The full path is returned because that is what the queue's second column holds.
        File.WriteAllText(name, content)
        Return name
    End Function

    Private Function Rows(ByVal name As String) As Integer
        Dim count As Integer
        ' The ListView belongs to the UI thread, so it is read there; a count above one would show
        ' the same path queued twice.
        UI.Run(Sub() count = form.fileList.Items.Cast(Of ListViewItem)().Count(Function(row) row.SubItems(1).Text = name))
        Return count
    End Function

    Private Function IsQueued(ByVal name As String) As Boolean
        ' WaitFor polls for up to ten seconds, since a change reaches the queue only after the
        ' watcher reports it.
        Return UI.WaitFor(Function() form.fileList.Items.Cast(Of ListViewItem)().Any(Function(row) row.SubItems(1).Text = name))
    End Function

    Private Function IsQueuedForDeletion(ByVal name As String) As Boolean
        ' A deletion row has DELETE as the item's own text and the path in sub-item 1.
        Return UI.WaitFor(Function() form.fileList.Items.Cast(Of ListViewItem)().Any(Function(row) row.Text = "DELETE" AndAlso row.SubItems(1).Text = name))
    End Function

    ''' <summary>Lets the watcher's last events for a change arrive, then presses Sync Now.</summary>
    Private Function Sync() As List(Of String)
        Threading.Thread.Sleep(500)
        ' The result is the list of message box texts that Sync Now raised, each answered with OK.
        Return UI.Run(Sub() form.syncNow.PerformClick())
    End Function

    Private Function Activity() As String
        Dim text As String = Nothing
        UI.Run(Sub() text = form.txt_folderactivity.Text)
        Return text
    End Function

    Private Function Backups(ByVal folder As String) As String()
        ' Names are sorted ordinally so array comparisons are stable; for example README.bk0000
        ' comes before next.txt.bk0000 because upper-case letters sort before lower-case ones.
        Dim names = Directory.GetFiles(Path.Combine(AutoBackupStart.Backup, folder)).Select(Function(name) Path.GetFileName(name)).ToArray()
        Array.Sort(names, StringComparer.Ordinal)
        Return names
    End Function

    <Fact>
    Public Sub ChangesAreQueuedOnceAndSyncedIntoTheMirroredFolder()
        ' docs is a new folder, so SourceFile pauses before writing report.txt into it.
        Dim name = SourceFile(Path.Combine("docs", "report.txt"), "first")
        Assert.True(IsQueued(name))
        ' Exactly one row: the file's create and write events must not queue it twice.
        Assert.Equal(1, Rows(name))
        Assert.Contains("report.txt created", Activity())
        ' The queue counter label must match the ListView's row count.
        UI.Run(Sub() Assert.Equal(form.fileList.Items.Count.ToString(), form.filesInQueue.Text))
        Sync()
        Assert.Equal(0, Rows(name))
        ' The copy lands in the same relative folder under the backup root, and the first version
        ' takes slot bk0000.
        Assert.Equal("first", File.ReadAllText(Path.Combine(AutoBackupStart.Backup, "docs", "report.txt.bk0000")))
        ' With logging on, each copy is recorded as source > target.
        Assert.Contains(name & " > " & Path.Combine(AutoBackupStart.Backup, "docs", "report.txt.bk0000"), File.ReadAllText(AutoBackupStart.Setting("AutoBackup.log")))

        ' Rewriting the file queues it again; the next sync writes slot bk0001 and leaves bk0000
        ' holding the first content.
        File.WriteAllText(name, "second")
        Assert.True(IsQueued(name))
        Assert.Contains("report.txt modified", Activity())
        Sync()
        Assert.Equal("second", File.ReadAllText(Path.Combine(AutoBackupStart.Backup, "docs", "report.txt.bk0001")))
    End Sub

    <Fact>
    Public Sub CountdownSyncsWhenItRunsOut()
        Dim name = SourceFile(Path.Combine("timed", "plan.txt"), "due")
        Assert.True(IsQueued(name))
        ' This gives the watcher's trailing events time to arrive, as Sync does.
        Threading.Thread.Sleep(500)
        UI.Run(Sub()
                   ' Saving the settings pauses the countdown only while it writes.
                   form.savePrefs()
                   Assert.True(form.Timer1.Enabled)
                   ' A counter of one makes this tick the last, so Timer1_Tick syncs the queue and
                   ' resets the countdown to SyncTime's 10 minutes.
                   intCounter = 1
                   form.Timer1_Tick(form.Timer1, EventArgs.Empty)
                   Assert.Equal("10 min(s)", form.minuteCounter.Text)
               End Sub)
        Assert.True(File.Exists(Path.Combine(AutoBackupStart.Backup, "timed", "plan.txt.bk0000")))
    End Sub

    <Fact>
    Public Sub ExcludedPathsAreSkippedAndRenamesOnlyLogged()
        ' scratch.tmp matches the .tmp exclusion from the fixture's settings, so only kept.txt is
        ' waited for.
        Dim excluded = SourceFile(Path.Combine("skip", "scratch.tmp"), "x")
        Dim kept = SourceFile(Path.Combine("skip", "kept.txt"), "x")
        Assert.True(IsQueued(kept))
        Sync()
        ' The mirror of skip holds kept.txt's copy alone, so the excluded file was never copied.
        Assert.Equal({"kept.txt.bk0000"}, Backups("skip"))
        ' mv renames in place; Mono's File.Move links and unlinks, which the watcher sees as two changes.
        Process.Start("mv", kept & " " & Path.Combine(AutoBackupStart.Source, "skip", "moved.txt")).WaitForExit()
        Assert.True(UI.WaitFor(Function() form.txt_folderactivity.Text.Contains("has been renamed to")))
        ' A rename shows in the activity text but queues nothing under the new name.
        Assert.Equal(0, Rows(Path.Combine(AutoBackupStart.Source, "skip", "moved.txt")))
    End Sub

    <Theory>
    <InlineData("filename.ext.bk0000", "notes.txt.bk0000", "notes.txt.bk0001", "notes.txt.bk0002")>
    <InlineData("bk0000.filename.ext", "bk0000.notes.txt", "bk0001.notes.txt", "bk0002.notes.txt")>
    <InlineData("filename.bk0000.ext", "notes.bk0000.txt", "notes.bk0001.txt", "notes.bk0002.txt")>
    Public Sub EachConventionRotatesItsSlotsAndDeletesWithTheOriginal(ByVal convention As String, ByVal slot0 As String, ByVal slot1 As String, ByVal slot2 As String)
        ' Each convention gets its own folder from where bk starts: rotate13, rotate0 and rotate9.
        Dim folder = "rotate" & convention.IndexOf("bk")
        UI.Run(Sub() form.renameConvention.Text = convention)
        Dim name As String = Nothing
        ' The evaluation copy keeps two copies: slots 0 to 2, so the fourth version drops the first.
        For version = 1 To 4
            name = SourceFile(Path.Combine(folder, "notes.txt"), "v" & version)
            Assert.True(IsQueued(name))
            Sync()
        Next
        Assert.Equal({slot0, slot1, slot2}, Backups(folder))
        Dim target = Path.Combine(AutoBackupStart.Backup, folder)
        ' The slots run from oldest to newest, so v1 is gone, slot0 holds v2 and slot2 the latest,
        ' v4.
        Assert.Equal({"v2", "v3", "v4"}, {slot0, slot1, slot2}.Select(Function(slot) File.ReadAllText(Path.Combine(target, slot))))

        ' delOnDel was checked in the constructor, so deleting the source queues a DELETE row, and
        ' its sync removes every slot for the file.
        File.Delete(name)
        Assert.True(IsQueuedForDeletion(name))
        Sync()
        Assert.Empty(Backups(folder))
        Assert.Contains(" : Deleted ", File.ReadAllText(AutoBackupStart.Setting("AutoBackup.log")))
    End Sub

    <Fact>
    Public Sub FullBackupNeedsMonitoringThenBacksUpEveryFile()
        Dim name = SourceFile(Path.Combine("full", "data.txt"), "all")
        UI.Run(Sub() form.stopbutton.PerformClick())
        ' With monitoring stopped, the full backup shows this one box and copies nothing.
        Assert.Equal({"You must have the monitoring started before you can perform a full backup."}, UI.Run(Sub() form.fullBackup.PerformClick()))
        Assert.False(File.Exists(Path.Combine(AutoBackupStart.Backup, "full", "data.txt.bk0000")))

        UI.Run(Sub() form.StartButton.PerformClick())
        ' UI.Run answers the confirmation with its first button, and the backup goes ahead.
        Dim boxes = UI.Run(Sub() form.fullBackup.PerformClick())
        Assert.Equal({"This process may take some time. Are you sure you want to do a full backup now?"}, boxes)
        Assert.True(File.Exists(Path.Combine(AutoBackupStart.Backup, "full", "data.txt.bk0000")))
        ' The pattern also catches backups such as scratch.tmp.bk0000, so this checks that the
        ' full backup keeps the .tmp exclusion.
        Assert.Empty(Directory.GetFiles(AutoBackupStart.Backup, "*.tmp*", SearchOption.AllDirectories))
    End Sub

    <Fact>
    Public Sub NamesWithNoDotAreBackedUpAndDeletedLikeTheRest()
        ' README has no extension, yet the filename.ext.bk0000 convention must still give
        ' README.bk0000.
        Dim plain = SourceFile(Path.Combine("plain", "README"), "no dot")
        Assert.True(IsQueued(plain))
        Dim nextFile = SourceFile(Path.Combine("plain", "next.txt"), "after it")
        Assert.True(IsQueued(nextFile))
        Sync()
        Assert.Equal({"README.bk0000", "next.txt.bk0000"}, Backups("plain"))

        File.Delete(plain)
        Assert.True(IsQueuedForDeletion(plain))
        Sync()
        ' Deleting README removes only its own copy, not the neighbour's.
        Assert.Equal({"next.txt.bk0000"}, Backups("plain"))
    End Sub

    <Fact>
    Public Sub MissingAndLockedFilesAreReportedAndDropped()
        Dim missing = Path.Combine(AutoBackupStart.Source, "gone.txt")
        Dim locked = SourceFile(Path.Combine("locked", "open.txt"), "busy")
        Assert.True(IsQueued(locked))
        Using holder As New FileStream(locked, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            ' The missing path is queued directly without ever existing, and the sync runs while
            ' the other file is held with FileShare.None.
            UI.Run(Sub() form.addFile(missing))
            Sync()
        End Using
        Assert.Contains("File " & missing & " no longer exists", Activity())
        Assert.Contains("File " & locked & " is in use, skipping", Activity())
        ' Both problem files leave the queue; since nothing was copied, the locked file's mirrored
        ' folder is never created.
        Assert.Equal(0, Rows(locked))
        Assert.False(Directory.Exists(Path.Combine(AutoBackupStart.Backup, "locked")))
    End Sub

    <Fact>
    Public Sub StopClearsTheQueueAndMissingFoldersStopTheStart()
        UI.Run(Sub()
                   ' addFile queues a path that was never written, and the menu's Stop then clears
                   ' the whole queue.
                   form.addFile(Path.Combine(AutoBackupStart.Source, "queued.txt"))
                   form.mnuStop.PerformClick()
                   Assert.Equal(0, form.fileList.Items.Count)
                   ' Start and Stop, on the buttons and the menu alike, take opposite enabled
                   ' states.
                   Assert.True(form.StartButton.Enabled And form.mnuStart.Enabled)
                   Assert.False(form.stopbutton.Enabled Or form.mnuStop.Enabled)
               End Sub)

        Dim source = AutoBackupStart.Source
        UI.Run(Sub() form.txt_watchpath.Text = Path.Combine(AutoBackupStart.Root, "no-source"))
        ' A missing source folder stops the start with this one box and leaves Start enabled.
        Assert.Equal({"AutoBackup cannot locate the source folder, please check the settings"}, UI.Run(Sub() form.StartButton.PerformClick()))
        UI.Run(Sub()
                   Assert.True(form.StartButton.Enabled)
                   form.txt_watchpath.Text = source
                   ' A missing backup folder: the start waits, and the five-minute retry timer runs.
                   form.saveFolder.Text = Path.Combine(AutoBackupStart.Root, "no-backup")
                   form.mnuStart.PerformClick()
                   ' The retry timer runs while the backup folder is missing and must stop once a
                   ' start succeeds.
                   Assert.True(form.noFolder.Enabled)
                   Assert.False(form.stopbutton.Enabled)
                   form.saveFolder.Text = AutoBackupStart.Backup
                   form.StartButton.PerformClick()
                   Assert.True(form.stopbutton.Enabled)
                   Assert.False(form.noFolder.Enabled)
               End Sub)
    End Sub
End Class
