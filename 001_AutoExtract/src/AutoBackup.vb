''' <summary>
''' Runs a tray backup form that watches a source folder tree and copies changed files into a
''' numbered-copy mirror under a backup folder. Watcher events go through logchange into the
''' fileList queue: addFile queues created and changed files, and delFile queues deletions as DELETE
''' entries, with both filtered by the exclusion substrings. Timer1 counts down SyncTime minutes, or
''' ticks every second when SyncTime is 0, and beginProcess then drains the queue from the head,
''' calling processFile to copy a file into a rotating numbered slot or actualDelete to remove its
''' backups. savePrefs writes the settings to autobackup.cfg and exclusions.cfg beside the
''' executable, and getPrefs reads them back. startWatch must find the backup folder and a valid
''' source path before the timer runs, and stopWatch empties the queue.
''' </summary>
Public Class AutoBackup

	''' <summary>
	''' The form is created hidden; together with AutoBackup_Activated this keeps it in the tray
	''' until the user shows it.
	''' </summary>
	Public Sub New()
		MyBase.New()

		Me.Visible = False
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	''' <summary>
	''' A new watcher is made on each startWatch; because SynchronizingObject is set to Me, its
	''' events arrive on this form's thread, so the handlers can touch controls directly.
	''' </summary>
	Public watchfolder As System.IO.FileSystemWatcher

	Dim rarFileSize
	Dim overallCount
	Dim currentName

	''' <summary>
	''' Reads the saved settings, sets the countdown timer, applies the licence limits and, if the
	''' option is set, starts monitoring. The interval is one second when SyncTime is 0 and one
	''' minute otherwise, so SyncTime counts minutes.
	''' </summary>
	Private Sub AutoBackup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		mainForm.txt_watchpath.Text = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
		mainForm.getPrefs()

		Dim tmp
		If SyncTime.Value = 0 Then
			Timer1.Interval = 1000
		Else
			tmp = SyncTime.Value
			Timer1.Interval = 60000
		End If
		intCounter = tmp
		' check what version we have
		If secureMe1.checkLicence = "Eval" Then
			Me.Text = "AutoBackup - Evaluation"
			numberOfCopies.Text = "2"
			numberOfCopies.Enabled = False
			SyncTime.Text = "10"
			SyncTime.Enabled = False
			NotifyIconEx.ShowBalloon("AutoBackup", "AutoBackup is unregistered, please considering purchasing a licence if you find this program useful", _
		 NETXP.Components.NotifyInfoFlags.NIIF_INFO, 1500)
		Else
			LicencedTo = secureMe1.getUsername
			company = secureMe1.getCompany

		End If

		If mainForm.startMonOnRun.Checked = True Then
			mainForm.startWatch()
		End If
		' Blank serial and licence-holder values get placeholder text for display.
		If serialNumber = "" Then
			serialNumber = "EVALUATION"
		End If
		If LicencedTo = "" Then
			LicencedTo = "Unlicenced"
		End If
		' popup description on first load
		If startBalloon.Checked = True Then
			' The flag is cleared and saved at once, so the tip appears only on the first run that
			' has it set.
			startBalloon.Checked = False
			savePrefs()
			NotifyIconEx.ShowBalloon("AutoBackup", "AutoBackup needs configuring, please right click this icon and select Show Main Window", _
	 NETXP.Components.NotifyInfoFlags.NIIF_INFO, 1500)
		End If
	End Sub
	Dim opening = True
	''' <summary>
	''' Last message written by addtoReport, used to drop an immediate repeat.
	''' </summary>
	Dim lastAction = ""
	''' <summary>
	''' Settings read by getPrefs: column 1 holds the key and column 2 the value, filled from row 1
	''' upward with one row per config line.
	''' </summary>
	Dim Prefs(20, 2)
	''' <summary>
	''' Handles Created, Changed and Deleted watcher events. Created and changed files are queued
	''' for copying, deletions are queued as DELETE entries, and each accepted event is prepended to
	''' the activity log, newest first.
	''' </summary>
	Private Sub logchange(ByVal source As Object, ByVal e As System.IO.FileSystemEventArgs)
		Dim fname = e.FullPath
		fname = Mid(fname, InStrRev(fname, System.IO.Path.DirectorySeparatorChar) + 1)
		Dim ext As Object
		' ext is the text after the last dot, lowercased. With no dot, InStrRev gives 0 and ext
		' becomes the whole name lowercased, which is the case this comparison catches.
		ext = LCase(Mid(fname, InStrRev(fname, ".") + 1))
		If fname = ext Then
			Exit Sub
		End If
		' ignore files in the exclusion list
		Dim ignore = 0
		Dim tmp As Integer
		' Exclusions are case-insensitive substrings of the full path: an entry "temp" matches
		' C:\Watch\Temp\a.doc.
		For tmp = 0 To exclusions.Items.Count - 1
			If InStr(LCase(e.FullPath), LCase(exclusions.Items(tmp))) Then
				ignore = 1
			End If
		Next
		If ignore = 0 Then
			If e.ChangeType = IO.WatcherChangeTypes.Changed Then
				addFile(e.FullPath)
				txt_folderactivity.Text = fname & " modified : " & Now & vbCrLf & txt_folderactivity.Text

			End If
			If e.ChangeType = IO.WatcherChangeTypes.Created Then
				addFile(e.FullPath)
				txt_folderactivity.Text = fname & " created : " & Now & vbCrLf & txt_folderactivity.Text

			End If
			If e.ChangeType = IO.WatcherChangeTypes.Deleted Then
				delFile(e.FullPath)
				txt_folderactivity.Text = fname & " deleted : " & Now & vbCrLf & txt_folderactivity.Text

			End If
			txt_folderactivity.SelectionStart = Len(txt_folderactivity.Text)
			txt_folderactivity.SelectionLength = 1

		End If
		' stop textbox cut off at 256KB
		If txt_folderactivity.TextLength > 256000 Then
			txt_folderactivity.Clear()
		End If
	End Sub

	''' <summary>
	''' Renames are only logged, appended at the bottom rather than the top, and are not queued.
	''' </summary>
	Public Sub logrename(ByVal source As Object, ByVal e As System.IO.RenamedEventArgs)
		txt_folderactivity.Text = txt_folderactivity.Text & "File " & e.OldName & " has been renamed to " & e.Name & vbCrLf
	End Sub

	''' <summary>
	''' Prepends txt to the activity log unless it matches the previous message, so a message
	''' repeated back to back shows once.
	''' </summary>
	Public Function addtoReport(ByVal txt)
		If lastAction <> txt Then
			txt_folderactivity.Text = txt & vbCrLf & txt_folderactivity.Text
			txt_folderactivity.SelectionStart = Len(txt_folderactivity.Text)
			txt_folderactivity.SelectionLength = 1
			lastAction = txt
		End If
		' keep log activity to under 128KB
		If Len(txt_folderactivity.Text) > 128000 Then
			txt_folderactivity.Text = ""
		End If
	End Function

	''' <summary>
	''' Queues a DELETE entry: column 0 holds the literal DELETE and column 1 the full path, which
	''' beginProcess reads to route the entry to actualDelete. A second delete for a path already
	''' queued for deletion is dropped.
	''' </summary>
	Public Function delFile(ByVal fname)
		' if we aren't delete backups when files do is deleted we don't even do this
		If delOnDel.Checked = True Then
			Dim newItem
			Dim i As Integer
			For i = 0 To fileList.Items.Count - 1
				If fileList.Items(i).SubItems(1).Text = fname And fileList.Items(i).Text = "DELETE" Then
					GoTo bailOut
				End If
			Next i

			newItem = fileList.Items.Add("DELETE")
			newItem.SubItems.Add(fname)
		End If
bailOut:
	End Function

	''' <summary>
	''' Removes the backup copies of fname from the backup tree, using the same naming scheme
	''' processFile wrote them with. Slot numbers come from delleading, 0000 to 9999, and a copy
	''' that fails to delete is ignored.
	''' </summary>
	Public Function actualDelete(ByVal fname)
		' we should never receive a blank name here but just double checking
		If fname <> "" Then
			Dim ext
			Dim path
			Dim renamer
			Dim myStream As IO.StreamWriter
			Dim tmp As Integer

			filename.Text = fname
			Dim fname1
			fname1 = Mid(fname, InStrRev(fname, System.IO.Path.DirectorySeparatorChar) + 1)
			ext = LCase(Mid(fname1, InStrRev(fname1, ".") + 1))
			path = Replace(fname, txt_watchpath.Text, "")
			path = Mid(path, 1, InStrRev(path, System.IO.Path.DirectorySeparatorChar))
			' Unlike processFile, only a bare separator is cleared here; a leading separator on a
			' deeper path is kept.
			If path = System.IO.Path.DirectorySeparatorChar Then
				path = ""
			End If

			Select Case renameConvention.Text
				Case "filename.ext.bk0000"
					path = saveToFolder & System.IO.Path.DirectorySeparatorChar & path & fname1 & ".bk"
					' This scheme stops at the first missing slot, since processFile fills slots
					' from 0000 without gaps; the other two schemes test all 10000 slots.
					For tmp = 0 To 9999
						renamer = path & delleading(tmp)
						If System.IO.File.Exists(renamer) Then
							Try
								System.IO.File.Delete(renamer)
							Catch
							End Try
						Else
							Exit For
						End If
					Next tmp

				Case "bk0000.filename.ext"
					path = saveToFolder & System.IO.Path.DirectorySeparatorChar & path & "bk"
					For tmp = 0 To 9999
						If System.IO.File.Exists(path & delleading(tmp) & "." & fname1) Then
							Try
								System.IO.File.Delete(path & delleading(tmp) & "." & fname1)
							Catch
							End Try
						End If

					Next tmp
				Case "filename.bk0000.ext"
					' fname2 keeps the name up to and including its last dot, so report.doc gives
					' "report." and the copies are named report.bk0000.doc.
					Dim fname2 = Mid(fname1, 1, InStrRev(fname1, "."))
					path = saveToFolder & System.IO.Path.DirectorySeparatorChar & path
					For tmp = 0 To 9999
						If System.IO.File.Exists(path & fname2 & "bk" & delleading(tmp) & "." & ext) Then
							Try
								System.IO.File.Delete(path & fname2 & "bk" & delleading(tmp) & "." & ext)
							Catch
							End Try
						End If
					Next tmp
			End Select
			' The log line records the base path built above, not each removed file.
			If logfile.Checked = True Then
				myStream = New IO.StreamWriter(Application.StartupPath & "\AutoBackup.log", True)
				myStream.WriteLine(Date.Now & " : Deleted " & path)
				myStream.Close()
				myStream = Nothing
			End If
		End If
	End Function
	''' <summary>
	''' Queues a file for copying unless its full path is already in column 1 of the queue, a
	''' pending DELETE entry included, or it matches an exclusion. Column 0 shows the bare file
	''' name.
	''' </summary>
	Public Function addFile(ByVal fname)

		Dim canAdd = 1
		Dim tmpCount As Integer
		For tmpCount = 0 To fileList.Items.Count - 1
			Try
				If fileList.Items(tmpCount).SubItems(1).Text = fname Then
					canAdd = 0
				End If
			Catch
				addtoReport("Error reading directory : " & fname)
				GoTo Bail
			End Try

		Next tmpCount

		If canAdd = 1 Then
			Dim newItem As ListViewItem
			Dim ignore As Integer = 0
			Dim tmp As Integer
			For tmp = 0 To exclusions.Items.Count - 1
				If InStr(LCase(fname), LCase(exclusions.Items(tmp))) Then
					ignore = 1
				End If
			Next
			If ignore = 0 Then
				newItem = fileList.Items.Add(Mid(fname, InStrRev(fname, System.IO.Path.DirectorySeparatorChar) + 1))
				newItem.SubItems.Add(fname)
				fileList.Refresh()
				filesInQueue.Text = fileList.Items.Count
				filesInQueue.Refresh()

			Else
				' Excluded files are recorded only when file logging is on.
				If logfile.Checked = True Then
					Dim myStream As IO.StreamWriter
					myStream = New IO.StreamWriter(Application.StartupPath & "\AutoBackup.log", True)
					myStream.WriteLine(Date.Now & " : " & fname & " : EXCLUDED")
					myStream.Close()
					myStream = Nothing
				End If
			End If
		End If
Bail:
	End Function

	''' <summary>
	''' Pads num with zeros to four digits: 7 gives 0007 and 42 gives 0042. Used for the slot
	''' numbers in backup names.
	''' </summary>
	Public Function leading(ByVal num)
		Dim leadzero
		Dim i As Integer
		For i = 1 To 4
			leadzero = leadzero & "0"
		Next i
		leadzero = Mid(leadzero, 1, Len(leadzero) - Len(CStr(num)))
		leadzero = leadzero & CStr(num)
		leading = leadzero

	End Function

	''' <summary>
	''' Same padding as leading, used by actualDelete.
	''' </summary>
	Public Function delleading(ByVal num)
		Dim leadzero
		Dim i As Integer
		For i = 1 To 4
			leadzero = leadzero & "0"
		Next i
		leadzero = Mid(leadzero, 1, Len(leadzero) - Len(CStr(num)))
		leadzero = leadzero & CStr(num)
		delleading = leadzero

	End Function

	''' <summary>
	''' Copies one queued file into the backup tree, mirroring its folder below the watch path,
	''' under a numbered name chosen by renameConvention, then removes the queue head. Slots run
	''' from 0 to backupCopies, so up to backupCopies + 1 copies are kept.
	''' </summary>
	Public Function processFile(ByVal fname)
		If saveFolder.Text = "" Then
			MsgBox("You haven't configured a destination folder for your backups", vbCritical, "AutoBackup")
		End If
		saveToFolder = saveFolder.Text
		backUpLeading = Len(CStr(backupCopies))
		' does any file that gets in here have an extension? prob' not good to assume it does
		If fname <> "" Then
			Dim ext
			Dim fname1
			Dim path
			Dim renamer
			Dim myStream As IO.StreamWriter
			Dim fname2
			filename.Text = fname
			fname1 = Mid(fname, InStrRev(fname, System.IO.Path.DirectorySeparatorChar) + 1)
			ext = LCase(Mid(fname1, InStrRev(fname1, ".") + 1))
			' Example: C:\Watch\sub\a.txt with watch path C:\Watch gives \sub\a.txt, then \sub\
			' after cutting at the last separator, then sub\ once the leading separator goes. A
			' file directly in the watch folder gives an empty path.
			path = Replace(fname, txt_watchpath.Text, "")
			path = Mid(path, 1, InStrRev(path, System.IO.Path.DirectorySeparatorChar))

			If path = System.IO.Path.DirectorySeparatorChar Then
				path = ""
			End If

			If Mid(path, 1, 1) = System.IO.Path.DirectorySeparatorChar Then
				path = Mid(path, 2)
			End If
			' Drops one trailing separator so the joins below do not produce a doubled separator.
			If Mid(saveToFolder, Len(saveToFolder)) = System.IO.Path.DirectorySeparatorChar Then
				saveToFolder = Mid(saveToFolder, 1, Len(saveToFolder) - 1)
			End If

			Dim tmp As Integer
			Dim tmp2 As Integer
			Dim tmp3 As Integer
			Dim lasttmp = -1

			Select Case renameConvention.Text

				Case "filename.ext.bk0000"
					' copy file to new location
					path = saveToFolder & System.IO.Path.DirectorySeparatorChar & path & fname1 & ".bk"
					lasttmp = -1
					' Takes the first free slot. With backupCopies 2, if .bk0000 exists and
					' .bk0001 does not, the copy goes to .bk0001.
					For tmp = 0 To backupCopies
						renamer = path & leading(tmp)

						If System.IO.File.Exists(renamer) <> True Then
							lasttmp = tmp
							Exit For
						End If
					Next tmp

					If lasttmp = -1 Then
						' need to delete the first one and move all the files up one
						System.IO.File.Delete(path & leading(0))
						' With backupCopies 2 and slots 0000 to 0002 full, 0000 is deleted, 0001
						' and 0002 move down to 0000 and 0001, and the new copy takes 0002, so the
						' lowest number is always the oldest copy.
						For tmp2 = 1 To backupCopies
							System.IO.File.Move(path & leading(tmp2), path & leading(tmp2 - 1))
						Next tmp2
						lasttmp = backupCopies
					End If
					path = path & leading(lasttmp)
					' end file copy

					Dim path2
					' path2 is the target folder. CreateDirectory builds any missing levels and
					' does nothing if they exist, and Copy overwrites the slot file. If the source
					' has vanished since it was queued, nothing is copied, but the entry is still
					' logged and dequeued.
					path2 = Mid(path, 1, InStrRev(path, System.IO.Path.DirectorySeparatorChar))
					saveErrorLog("Create:" & path2)
					If System.IO.File.Exists(fname) Then
						System.IO.Directory.CreateDirectory(path2)
						System.IO.File.Copy(fname, path, True)
					End If
				' Same rotation as above, with the slot number before the name, as in
				' bk0000.a.txt.
				Case "bk0000.filename.ext"
					' copy file to new location
					path = saveToFolder & System.IO.Path.DirectorySeparatorChar & path & "bk"
					lasttmp = -1
					For tmp2 = 0 To backupCopies
						renamer = path & leading(tmp2)

						If System.IO.File.Exists(renamer & "." & fname1) <> True Then
							lasttmp = tmp2
							Exit For
						End If

					Next tmp2

					If lasttmp = -1 Then
						' need to delete the first one and move all the files up one
						System.IO.File.Delete(path & leading(0) & "." & fname1)
						For tmp3 = 1 To backupCopies
							System.IO.File.Move(path & leading(tmp3) & "." & fname1, path & leading(tmp3 - 1) & "." & fname1)
						Next tmp3

						lasttmp = backupCopies
					End If

					path = path & leading(lasttmp) & "." & fname1
					' end file copy

					Dim path2
					path2 = Mid(path, 1, InStrRev(path, System.IO.Path.DirectorySeparatorChar))
					saveErrorLog("Create:" & path2)
					If System.IO.File.Exists(fname) Then
						System.IO.Directory.CreateDirectory(path2)
						System.IO.File.Copy(fname, path, True)
					End If
				' Same rotation, with the slot between the name and the lowercased extension.
				Case "filename.bk0000.ext"
					' copy file to new location
					fname2 = Mid(fname1, 1, InStrRev(fname1, "."))
					path = saveToFolder & System.IO.Path.DirectorySeparatorChar & path
					lasttmp = -1
					For tmp2 = 0 To backupCopies
						renamer = path & fname2 & "bk" & leading(tmp2) & "." & ext

						If System.IO.File.Exists(renamer) <> True Then
							lasttmp = tmp2
							Exit For
						End If

					Next tmp2

					If lasttmp = -1 Then
						' need to delete the first one and move all the files up one
						System.IO.File.Delete(path & fname2 & "bk" & leading(0) & "." & ext)
						For tmp3 = 1 To backupCopies
							System.IO.File.Move(path & fname2 & "bk" & leading(tmp3) & "." & ext, path & fname2 & "bk" & leading(tmp3 - 1) & "." & ext)
						Next tmp3

						lasttmp = backupCopies
					End If

					path = path & fname2 & "bk" & leading(lasttmp) & "." & ext
					' end file copy

					Dim path2
					path2 = Mid(path, 1, InStrRev(path, System.IO.Path.DirectorySeparatorChar))
					saveErrorLog("Create:" & path2)
					If System.IO.File.Exists(fname) Then

						System.IO.Directory.CreateDirectory(path2)
						System.IO.File.Copy(fname, path, True)
					End If

			End Select
			If logfile.Checked = True Then
				myStream = New IO.StreamWriter(Application.StartupPath & "\AutoBackup.log", True)
				myStream.WriteLine(Date.Now & " : " & fname & " > " & path)
				myStream.Close()
				myStream = Nothing
			End If
			' processFile dequeues its own entry, so it must only be called on the queue head.
			removeFromList()
		End If

	End Function

	''' <summary>
	''' Appends one line to error.log beside the executable; processFile uses it to record each
	''' target folder.
	''' </summary>
	Public Function saveErrorLog(ByVal txt)
		Dim myStream As IO.StreamWriter

		myStream = New IO.StreamWriter(Application.StartupPath & "\error.log", True)
		myStream.WriteLine(txt)
		myStream.Close()
		myStream = Nothing
	End Function

	''' <summary>
	''' Starts monitoring only when the backup folder exists. Otherwise it enables noFolder, whose
	''' tick calls back in here, and shows the warning balloon once while folderwarning is True.
	''' </summary>
	Public Function startWatch()
		If System.IO.Directory.Exists(saveFolder.Text) = False Then
			If folderwarning = True Then
				NotifyIconEx.ShowBalloon("AutoBackup", "Backup Directory is currently unavailable. AutoBackup will check again in 5 minutes.", _
			NETXP.Components.NotifyInfoFlags.NIIF_INFO, 1500)
				folderwarning = False
			End If
			noFolder.Enabled = True
			Exit Function
		End If
		' The backup folder is there, so the retry stops.
		noFolder.Enabled = False

		' Each start makes a new watcher that covers all files in the source folder and its
		' subfolders.
		watchfolder = New System.IO.FileSystemWatcher()
		watchfolder.Filter = "*.*"
		' Changed events come from new content (LastWrite) and attribute changes.
		watchfolder.NotifyFilter = System.IO.NotifyFilters.DirectoryName
		watchfolder.NotifyFilter = watchfolder.NotifyFilter Or System.IO.NotifyFilters.FileName
		watchfolder.NotifyFilter = watchfolder.NotifyFilter Or System.IO.NotifyFilters.Attributes
		watchfolder.NotifyFilter = watchfolder.NotifyFilter Or System.IO.NotifyFilters.LastWrite

		watchfolder.IncludeSubdirectories = True
		watchfolder.SynchronizingObject = Me
		AddHandler watchfolder.Changed, AddressOf logchange
		AddHandler watchfolder.Created, AddressOf logchange
		AddHandler watchfolder.Deleted, AddressOf logchange
		AddHandler watchfolder.Renamed, AddressOf logrename
		Try
			' Setting the path throws when the watch path is missing or invalid. The Catch then
			' resets the buttons and timer.
			watchfolder.Path = txt_watchpath.Text
			watchfolder.EnableRaisingEvents = True
			StartButton.Enabled = False
			stopbutton.Enabled = True
			mnuStart.Enabled = False
			mnuStop.Enabled = True
			Timer1.Enabled = True
			' Restarts the countdown from the configured interval.
			intCounter = SyncTime.Value
			minuteCounter.Text = intCounter & " min(s)"
		Catch
			stopWatch()
			MsgBox("AutoBackup cannot locate the source folder, please check the settings", vbCritical, "AutoBackup")
		End Try
	End Function

	''' <summary>
	''' The Try covers a watcher that was never created. Stopping disables Timer1 and clears the
	''' queue, so files that were queued but not yet copied are dropped.
	''' </summary>
	Public Function stopWatch()
		Try
			watchfolder.EnableRaisingEvents = False
		Catch
		End Try
		StartButton.Enabled = True
		stopbutton.Enabled = False
		mnuStart.Enabled = True
		mnuStop.Enabled = False
		Timer1.Enabled = False
		' remove all items from the queue
		fileList.Items.Clear()
	End Function

	''' <summary>
	''' Rewrites autobackup.cfg as key=value lines and exclusions.cfg as one entry per line, both
	''' beside the executable. Timer1 is paused during the write and then restored to its previous
	''' state, and the countdown restarts from SyncTime. The form position is stored with X for Top
	''' and Y for Left, matching getPrefs.
	''' </summary>
	Public Function savePrefs()
		Dim timerWasOn = Timer1.Enabled
		Timer1.Enabled = False
		' saves preferences
		Dim myStream As IO.StreamWriter
		myStream = New IO.StreamWriter(Application.StartupPath & "\autobackup.cfg", False)
		myStream.WriteLine("FolderWatch=" & txt_watchpath.Text)
		myStream.WriteLine("FolderTo=" & saveFolder.Text)
		myStream.WriteLine("numberOfCopies=" & numberOfCopies.Value)
		myStream.WriteLine("SyncTime=" & SyncTime.Value)
		myStream.WriteLine("welcomeTip=" & startBalloon.Checked)
		myStream.WriteLine("logfile=" & logfile.Checked)
		myStream.WriteLine("StartMonOnRun=" & startMonOnRun.Checked)
		myStream.WriteLine("Delete=" & delOnDel.Checked)
		myStream.WriteLine("X=" & Top)
		myStream.WriteLine("Y=" & Left)
		myStream.WriteLine("width=" & Width)
		myStream.WriteLine("height=" & Height)
		myStream.WriteLine("rename=" & renameConvention.Text)

		myStream.Flush()
		myStream.Close()
		myStream = Nothing

		' save exclusions
		Dim eStream As IO.StreamWriter
		eStream = New IO.StreamWriter(Application.StartupPath & "\exclusions.cfg", False)
		Dim tmp As Integer
		For tmp = 0 To exclusions.Items.Count - 1
			eStream.WriteLine(exclusions.Items(tmp))
		Next
		eStream.Flush()
		eStream.Close()
		eStream = Nothing
		intCounter = SyncTime.Value
		Timer1.Enabled = timerWasOn
	End Function
	Friend attempts As Integer
	''' <summary>
	''' Loads the two files written by savePrefs. Both are opened with FileMode.Open, which throws
	''' when a file is missing. Reading stops at the first empty line or at end of file, since
	''' ReadLine returns Nothing there and Nothing compares equal to an empty string.
	''' </summary>
	Public Function getPrefs()
		Dim fsIn As New System.IO.FileStream(Application.StartupPath & "\autobackup.cfg", System.IO.FileMode.Open)
		Dim srIn As New System.IO.StreamReader(fsIn)
		Dim readtext As String
		Dim counter
		counter = 1
		Do
			readtext = srIn.ReadLine()
			If readtext = "" Then
				Exit Do
			End If
			Dim pref
			pref = Nothing
			' Splitting on = puts the key in pref(0) and the value in pref(1).
			pref = Split(readtext, "=")
			Prefs(counter, 1) = pref(0)
			Prefs(counter, 2) = pref(1)
			counter = counter + 1

		Loop
		srIn.Close()
		srIn = Nothing
		fsIn.Close()
		Dim tmp2 As Integer
		opening = False
		' Keys are matched by name, so line order in the file does not matter, and a key with an
		' empty value leaves its control unchanged.
		For tmp2 = 0 To UBound(Prefs) - 1
			If Prefs(tmp2, 1) = "FolderWatch" And Prefs(tmp2, 2) <> "" Then
				txt_watchpath.Text = Prefs(tmp2, 2)
			End If
			If Prefs(tmp2, 1) = "rename" And Prefs(tmp2, 2) <> "" Then
				renameConvention.Text = Prefs(tmp2, 2)
			End If
			If Prefs(tmp2, 1) = "FolderTo" And Prefs(tmp2, 2) <> "" Then
				saveToFolder = Prefs(tmp2, 2)
				saveFolder.Text = Prefs(tmp2, 2)
			End If
			If Prefs(tmp2, 1) = "numberOfCopies" And Prefs(tmp2, 2) <> "" Then
				backupCopies = Prefs(tmp2, 2)
				numberOfCopies.Value = Prefs(tmp2, 2)
			End If
			If Prefs(tmp2, 1) = "SyncTime" And Prefs(tmp2, 2) <> "" Then
				SyncTime.Value = Prefs(tmp2, 2)
			End If
			If Prefs(tmp2, 1) = "Delete" And Prefs(tmp2, 2) <> "" Then
				' The strings True and False, as written by savePrefs, convert to Boolean on
				' assignment.
				delOnDel.Checked = Prefs(tmp2, 2)
			End If
			If Prefs(tmp2, 1) = "welcomeTip" And Prefs(tmp2, 2) <> "" Then
				startBalloon.Checked = Prefs(tmp2, 2)
			End If
			If Prefs(tmp2, 1) = "logfile" And Prefs(tmp2, 2) <> "" Then
				logfile.Checked = Prefs(tmp2, 2)
			End If
			If Prefs(tmp2, 1) = "StartMonOnRun" And Prefs(tmp2, 2) <> "" Then
				startMonOnRun.Checked = Prefs(tmp2, 2)
			End If
			If Prefs(tmp2, 1) = "X" And Prefs(tmp2, 2) <> "" Then
				Top = Prefs(tmp2, 2)
			End If
			If Prefs(tmp2, 1) = "Y" And Prefs(tmp2, 2) <> "" Then
				Left = Prefs(tmp2, 2)
			End If
			If Prefs(tmp2, 1) = "width" And Prefs(tmp2, 2) <> "" Then
				Width = Prefs(tmp2, 2)
			End If
			If Prefs(tmp2, 1) = "height" And Prefs(tmp2, 2) <> "" Then
				Height = Prefs(tmp2, 2)
			End If
		Next

		' get exclusions
		Dim fsIn2 As New System.IO.FileStream(Application.StartupPath & "\exclusions.cfg", System.IO.FileMode.Open)
		Dim srIn2 As New System.IO.StreamReader(fsIn2)
		Dim readtext2
		Do
			readtext2 = srIn2.ReadLine()
			If readtext2 = "" Then
				Exit Do
			End If
			' Exclusions are appended to the list box as they are read.
			exclusions.Items.Add(readtext2)

		Loop
		srIn2.Close()
		srIn2 = Nothing
		fsIn2.Close()
	End Function

	''' <summary>
	''' Opens the about window filled with the licence holder and company.
	''' </summary>
	Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
		Dim about1 = New about()
		about1.licencedTo.Text = LicencedTo
		about1.company.Text = company
		about1.Show()
	End Sub

	''' <summary>
	''' Exit from the menu: settings are saved and monitoring stopped before End terminates the
	''' process.
	''' </summary>
	Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
		savePrefs()
		stopWatch()
		End
	End Sub

	''' <summary>
	''' Counts intCounter down once per interval and drains the queue when it reaches 0. With
	''' SyncTime 5 and one-minute ticks, the display shows 4, 3, 2 and 1, then the queue runs and
	''' the count resets to 5. With SyncTime 0 the queue runs every second and the display shows
	''' RealTime.
	''' </summary>
	Public Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		intCounter = intCounter - 1
		If intCounter <= 0 Then
			beginProcess()
			intCounter = SyncTime.Value
		End If
		If intCounter = 0 Then
			minuteCounter.Text = "RealTime"
		Else
			minuteCounter.Text = intCounter & " min(s)"
		End If
	End Sub

	''' <summary>
	''' Works through the queue from the head, one entry per pass, for the queue's starting count
	''' plus one passes; entries added during the run wait for the next call. DELETE entries go to
	''' actualDelete, free files go to processFile, and files that are locked or gone are reported
	''' and dequeued.
	''' </summary>
	Public Function beginProcess()
		Dim tmpCount As Integer
		Dim notIcon

		tmpCount = 1
		Dim tmp As Integer
		For tmp = 0 To fileList.Items.Count
			' just an icon showing program is running and being active
			notIcon = NotifyIconEx.Icon
			' Cycles the tray icon through transfer1 to transfer3 as a sign of progress, disposing
			' the icon it replaces.
			NotifyIconEx.Icon = New System.Drawing.Icon(Application.StartupPath & "\icons\transfer" & tmpCount & ".ico")
			notIcon.Dispose()
			tmpCount = tmpCount + 1
			If tmpCount = 4 Then
				tmpCount = 1
			End If
			' end icon stuff

			If fileList.Items.Count >= 1 Then
				If fileList.Items(0).Text = "DELETE" Then
					actualDelete(fileList.Items(0).SubItems(1).Text)
					removeFromList()
				ElseIf System.IO.File.Exists(fileList.Items(0).SubItems(1).Text) Then
					Dim fc
					fc = FileInUse(fileList.Items(0).SubItems(1).Text)
					Dim fileCreated As New System.IO.FileInfo(fileList.Items(0).SubItems(1).Text)
					Dim fileSize
					fileSize = fileCreated.Length

					' Only a free file is copied. A locked one is dropped from the queue, and a
					' later watcher event can queue it again.
					If fc = 0 Then
						NotifyIconEx.Text = fileList.Items(0).SubItems(1).Text
						processFile(fileList.Items(0).SubItems(1).Text)

					ElseIf fc = 1 Then
						addtoReport("File " & fileList.Items(0).SubItems(1).Text & " is in use, skipping")
						removeFromList()
					End If
				Else
					' assume the file is no longer there or has been moved
					addtoReport("File " & fileList.Items(0).SubItems(1).Text & " no longer exists")
					removeFromList()
				End If
			End If
			fileList.Refresh()
			filesInQueue.Text = fileList.Items.Count

			filesInQueue.Refresh()
		Next
		' final ending icon
		notIcon = NotifyIconEx.Icon
		NotifyIconEx.Icon = New System.Drawing.Icon(Application.StartupPath & "\icons\waiting.ico")
		notIcon.Dispose()

	End Function

	''' <summary>
	''' Drops the queue head; the Try makes this a no-op on an empty queue.
	''' </summary>
	Public Function removeFromList()

		Try
			fileList.Items.RemoveAt(0)
		Catch

		End Try
	End Function

	''' <summary>
	''' Returns 0 when the file can be opened with reading and writing locked against others, 1 when
	''' that open fails, and 2 when the file does not exist. FreeFile supplies an unused file number
	''' for the open.
	''' </summary>
	Public Function FileInUse(ByVal Filespec As String) As Integer
		'This function will determine if a file is available to be opened
		Dim FileNo As Object

		If System.IO.File.Exists(Filespec) = True Then

			FileNo = FreeFile()

			'If the file is already opened by another process, 
			'the Open statement will fail and trigger and error.

			Try
				'Attempt to open the file exclusively. If the file is already 
				'open by another process, this open statement will fail.
				FileOpen(FileNo, Filespec, OpenMode.Binary, OpenAccess.Read, OpenShare.LockReadWrite)

				'Since this code will only be reached if the file was opened successfully,
				'it is necessary to close the file.
				FileClose(FileNo)

				'Return a value signifying that the file is not already opened by another process.
				FileInUse = 0
			Catch
				'The file is not available because it is 
				'already being used by another process.
				FileInUse = 1
			End Try

		Else

			'The file does not exist.
			Return 2

		End If

	End Function
	''' <summary>
	''' Closing the window stops monitoring, saves the settings and ends the process.
	''' </summary>
	Private Sub AutoBackup_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		stopWatch()
		savePrefs()
		End
	End Sub

	Private Sub mnuStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStart.Click
		startWatch()
	End Sub

	Private Sub mnuStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStop.Click
		stopWatch()
	End Sub

	''' <summary>
	''' Picking a backup folder restarts monitoring so that startWatch checks the new folder;
	''' stopWatch clears the queue first. Settings are saved whether or not a folder was picked.
	''' </summary>
	Private Sub button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button3.Click
		FolderDialog1.ShowDialog()
		If FolderDialog1.SelectedPath <> "" Then
			stopWatch()
			saveFolder.Text = FolderDialog1.SelectedPath
			startWatch()
		End If
		savePrefs()
	End Sub

	''' <summary>
	''' Picking a source folder restarts the watcher on the new path, clearing the queue, and the
	''' settings are saved.
	''' </summary>
	Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click
		FolderDialog1.ShowDialog()
		If FolderDialog1.SelectedPath <> "" Then
			stopWatch()
			txt_watchpath.Text = FolderDialog1.SelectedPath
			startWatch()
		End If
		savePrefs()
	End Sub

	''' <summary>
	''' Hides the form to the tray; the watcher and timer keep running.
	''' </summary>
	Private Sub closeHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles closeHide.Click
		Me.Hide()
	End Sub

	Private Sub stopbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stopbutton.Click
		stopWatch()
	End Sub

	Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
		startWatch()
	End Sub

	Private Sub PowerButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PowerButton1.Click
		Dim about1 = New about()
		about1.Show()
	End Sub

	''' <summary>
	''' Removes the first selected queue entry, so that file is not handled on the next run.
	''' </summary>
	Private Sub btnRemoveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveItem.Click
		If fileList.SelectedItems.Count > 0 Then
			fileList.SelectedItems(0).Remove()
		End If
	End Sub

	''' <summary>
	''' A tray double-click and the Show menu item both bring the hidden form back to the front.
	''' </summary>
	Private Sub NotifyIconEx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIconEx.DoubleClick, showWindow.Click
		Me.Visible = True
		Me.BringToFront()
	End Sub

	''' <summary>
	''' On first activation the form is hidden again and its state set to Normal, so startup ends in
	''' the tray. programReady stops this from running again.
	''' </summary>
	Private Sub AutoBackup_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		If programReady = False Then
			Me.Visible = False
			WindowState = System.Windows.Forms.FormWindowState.Normal
			programReady = True

		End If
	End Sub

	''' <summary>
	''' Retry path for a missing backup folder: folderwarning is cleared before each retry, so the
	''' balloon is not shown again.
	''' </summary>
	Private Sub noFolder_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles noFolder.Tick
		folderwarning = False
		startWatch()
	End Sub

	Private Sub AutoBackup_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		fileList.Refresh()
	End Sub

	''' <summary>
	''' Launches the updater executable from the application folder and reports a failure to start
	''' it.
	''' </summary>
	Private Sub checkUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkUpdates.Click
		Try
			Process.Start(Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "WebUpdater.exe")
		Catch
			MsgBox("Cannot locate Web Update Module please reinstall application", vbCritical, "ZenvaRo Pro")
		End Try
	End Sub

	''' <summary>
	''' Copies the selected exclusion into the edit box.
	''' </summary>
	Private Sub exclusions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exclusions.SelectedIndexChanged
		newEx.Text = exclusions.SelectedItem
	End Sub

	''' <summary>
	''' Removes the selected exclusion; the change reaches disk only at the next savePrefs.
	''' </summary>
	Private Sub PowerButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PowerButton3.Click
		Try
			exclusions.Items.Remove(exclusions.SelectedItem)
			newEx.Text = ""
		Catch

		End Try
	End Sub

	''' <summary>
	''' Adds the edit-box text as an exclusion without checking for duplicates.
	''' </summary>
	Private Sub PowerButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PowerButton2.Click
		If newEx.Text <> "" Then
			exclusions.Items.Add(newEx.Text)
		End If
	End Sub

	''' <summary>
	''' Applies a new interval at once, with one-second ticks for 0 and one-minute ticks otherwise,
	''' and restarts the countdown from the new value.
	''' </summary>
	Private Sub SyncTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SyncTime.ValueChanged
		Timer1.Enabled = False
		intCounter = SyncTime.Value
		If SyncTime.Value = 0 Then
			Timer1.Interval = 1000
		Else
			Timer1.Interval = 60000
		End If
		If intCounter = 0 Then
			minuteCounter.Text = "RealTime"
		Else
			minuteCounter.Text = intCounter & " min(s)"
		End If

		Timer1.Enabled = True
	End Sub

	''' <summary>
	''' Keeps backupCopies, the highest slot number processFile uses, in step with the control.
	''' </summary>
	Private Sub numberOfCopies_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numberOfCopies.ValueChanged
		backUpLeading = Len(CStr(numberOfCopies.Value))
		backupCopies = CInt(numberOfCopies.Value)
	End Sub

	''' <summary>
	''' Runs the queue now and restarts the countdown.
	''' </summary>
	Private Sub syncNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles syncNow.Click
		intCounter = SyncTime.Value
		beginProcess()
	End Sub

	''' <summary>
	''' Queues every file under the watch path, except excluded ones, and runs the queue at once. An
	''' enabled stop button is taken as the sign that monitoring is on.
	''' </summary>
	Private Sub fullBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fullBackup.Click
		If stopbutton.Enabled = False Then
			MsgBox("You must have the monitoring started before you can perform a full backup.", vbOKOnly, "AutoBackup")
			Exit Sub
		End If

		Dim doIt2
		doIt2 = MsgBox("This process may take some time. Are you sure you want to do a full backup now?", vbOKCancel, "AutoBackup")
		If doIt2 = vbOK Then
			fileList.Enabled = False
			prepList = ""
			prepCount = 0
			RecursiveCopyFiles(txt_watchpath.Text, "", True)
			Dim newItem
			Dim prepArray
			' prepList ends with a line break, so Split leaves an empty last element that the loop
			' skips. Two paths, each followed by vbCrLf, give three elements with UBound 2, and
			' the loop covers elements 0 and 1.
			prepArray = Split(prepList, vbCrLf)
			Dim tmp As Integer
			For tmp = 0 To UBound(prepArray) - 1
				Dim found
				found = 0
				Dim tmp2 As Integer
				For tmp2 = 0 To exclusions.Items.Count - 1
					If InStr(LCase(prepArray(tmp)), LCase(exclusions.Items(tmp2))) Then
						found = 1
					End If
				Next
				' Entries are added without checking for paths already in the queue.
				If found = 0 Then
					newItem = fileList.Items.Add(Mid(prepArray(tmp), InStrRev(prepArray(tmp), System.IO.Path.DirectorySeparatorChar) + 1))
					newItem.SubItems.Add(prepArray(tmp))
				End If
			Next tmp
			fileList.Enabled = True
			beginProcess()
		Else
			' do nothing
		End If

	End Sub

	''' <summary>
	''' Collects the file paths under sourceDir into prepList, one per line, and counts them in
	''' prepCount with a live display. Subfolders are walked before the folder's own files, so files
	''' in a subfolder come before those of its parent.
	''' </summary>
	Private Function RecursiveCopyFiles(ByVal sourceDir As String, ByVal destDir As String, ByVal bTop As Boolean) As Boolean
		Dim bOk As Boolean = True
		Dim aFolders() As String
		' Starts empty, so the loop below does nothing when the folder cannot be read.
		Dim aFiles() As String = {}

		Try
			aFolders = System.IO.Directory.GetDirectories(sourceDir)
			Dim sOldFolder As String
			Dim sName As String
			For Each sOldFolder In aFolders
				sName = System.IO.Path.GetFileName(sOldFolder)
				bOk = RecursiveCopyFiles(sOldFolder, System.IO.Path.Combine(destDir, sName), False)
			Next
			aFiles = System.IO.Directory.GetFiles(sourceDir)

		Catch ex As Exception
			' A folder that cannot be read is traced and skipped; the rest carry on.
			Trace.WriteLine("Error reading directory " & sourceDir)
		End Try

		Dim sOldFile As String
		' loop through the files and add them to the list
		For Each sOldFile In aFiles
			Try
				prepList = prepList & sOldFile & vbCrLf
				prepCount = prepCount + 1
				filesInQueue.Text = prepCount
				filesInQueue.Refresh()
			Catch
			End Try
		Next
	End Function
End Class
