Imports AutoExtract

''' <summary>
''' Starts AutoBackup once for the whole collection, as Sub main does: a settings file naming a
''' fresh source and backup folder, then the main form shown (Form1_Load).
''' </summary>
Public Class AutoBackupStart
    Implements IDisposable

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "autobackup-test-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Source As String = Path.Combine(Root, "src")
    Public ReadOnly Backup As String = Path.Combine(Root, "bk")
    Public ReadOnly StartBoxes As List(Of String)

    Public Sub New()
        Directory.CreateDirectory(Source)
        Directory.CreateDirectory(Backup)
        File.WriteAllLines(Setting("autobackup.cfg"), {"FolderWatch=" & Source, "FolderTo=" & Backup, "StartMonOnRun=True", "welcomeTip=True", "logfile=True", "rename=filename.ext.bk0000"})
        File.WriteAllLines(Setting("exclusions.cfg"), {".tmp"})
        File.Delete(Setting("licence.key"))
        StartBoxes = UI.Run(Sub() mainForm.Show())
    End Sub

    ''' <summary>Takes the tray icon away, as Sub main does once the program ends.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        UI.Run(Sub() mainForm.NotifyIconEx.Remove())
    End Sub

    Public Shared Function Setting(ByVal name As String) As String
        Return Path.Combine(Application.StartupPath, name)
    End Function
End Class

<CollectionDefinition("AutoBackup")>
Public Class AutoBackupCollection
    Implements ICollectionFixture(Of AutoBackupStart)
End Class
