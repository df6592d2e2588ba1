Imports AutoExtract

''' <summary>
''' AutoBackup as the tests start it: a settings file naming a fresh source and backup folder, one
''' exclusion and no licence, then Sub main (see UI).
''' </summary>
Public Class AutoBackupStart
    Implements IDisposable

    Public Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "autobackup-test-" & Guid.NewGuid().ToString("N"))
    Public Shared ReadOnly Source As String = Path.Combine(Root, "src")
    Public Shared ReadOnly Backup As String = Path.Combine(Root, "bk")

    Public Shared Sub WriteSettings()
        Directory.CreateDirectory(Source)
        Directory.CreateDirectory(Backup)
        File.WriteAllLines(Setting("autobackup.cfg"), {"FolderWatch=" & Source, "FolderTo=" & Backup, "StartMonOnRun=True", "welcomeTip=True", "logfile=True", "rename=filename.ext.bk0000"})
        File.WriteAllLines(Setting("exclusions.cfg"), {".tmp"})
        File.Delete(Setting("licence.key"))
    End Sub

    Public Sub New()
        UI.Run(Sub() Return)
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
