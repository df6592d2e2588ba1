Partial Public Class AutoBackup
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Private contextMenu1 As System.Windows.Forms.ContextMenu
	Friend WithEvents FolderDialog1 As System.Windows.Forms.FolderBrowserDialog
	Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
	Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents filename As System.Windows.Forms.TextBox
	Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuStart As System.Windows.Forms.MenuItem
	Friend WithEvents mnuStop As System.Windows.Forms.MenuItem
	Friend WithEvents txt_folderactivity As System.Windows.Forms.TextBox
	Friend WithEvents fileList As System.Windows.Forms.ListView
	Friend WithEvents listFilename As System.Windows.Forms.ColumnHeader
	Friend WithEvents fullPath As System.Windows.Forms.ColumnHeader
	Friend WithEvents NotifyIconEx As NETXP.Components.NotifyIconEx
	Friend WithEvents TabControl2 As NETXP.Controls.Docking.TabControl
	Friend WithEvents TabPage4 As NETXP.Controls.Docking.TabPage
	Friend WithEvents TabPage5 As NETXP.Controls.Docking.TabPage
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txt_watchpath As System.Windows.Forms.TextBox
	Friend WithEvents startMonOnRun As NETXP.Controls.XPCheckBox
	Friend WithEvents StartButton As Arcadia.PowerTouch.PowerButton
	Friend WithEvents stopbutton As Arcadia.PowerTouch.PowerButton
	Friend WithEvents closeHide As Arcadia.PowerTouch.PowerButton
	Friend WithEvents button1 As Arcadia.PowerTouch.PowerButton
	Friend WithEvents button3 As Arcadia.PowerTouch.PowerButton
	Friend WithEvents PowerButton1 As Arcadia.PowerTouch.PowerButton
	Friend WithEvents removeItem As System.Windows.Forms.ContextMenu
	Friend WithEvents btnRemoveItem As System.Windows.Forms.MenuItem
	Friend WithEvents showWindow As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
	Friend WithEvents saveFolder As System.Windows.Forms.TextBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents numberOfCopies As System.Windows.Forms.NumericUpDown
	Friend WithEvents logfile As NETXP.Controls.XPCheckBox
	Friend WithEvents checkUpdates As Arcadia.PowerTouch.PowerButton
	Friend WithEvents startBalloon As System.Windows.Forms.CheckBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents SyncTime As System.Windows.Forms.NumericUpDown
	Friend WithEvents noFolder As System.Windows.Forms.Timer
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents minuteCounter As System.Windows.Forms.Label
	Friend WithEvents transferIcons As System.Windows.Forms.ImageList
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents renameConvention As System.Windows.Forms.ComboBox
	Friend WithEvents TabPage1 As NETXP.Controls.Docking.TabPage
	Friend WithEvents PowerButton2 As Arcadia.PowerTouch.PowerButton
	Friend WithEvents PowerButton3 As Arcadia.PowerTouch.PowerButton
	Friend WithEvents exclusions As System.Windows.Forms.ListBox
	Friend WithEvents newEx As System.Windows.Forms.TextBox
	Friend WithEvents delOnDel As NETXP.Controls.XPCheckBox
	Friend WithEvents syncNow As Arcadia.PowerTouch.PowerButton
	Friend WithEvents fullBackup As Arcadia.PowerTouch.PowerButton
	Friend WithEvents filesInQueue As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AutoBackup))
		Me.ContextMenu2 = New System.Windows.Forms.ContextMenu()
		Me.showWindow = New System.Windows.Forms.MenuItem()
		Me.MenuItem5 = New System.Windows.Forms.MenuItem()
		Me.mnuStart = New System.Windows.Forms.MenuItem()
		Me.mnuStop = New System.Windows.Forms.MenuItem()
		Me.MenuItem1 = New System.Windows.Forms.MenuItem()
		Me.MenuItem2 = New System.Windows.Forms.MenuItem()
		Me.MenuItem3 = New System.Windows.Forms.MenuItem()
		Me.FolderDialog1 = New System.Windows.Forms.FolderBrowserDialog()
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.filename = New System.Windows.Forms.TextBox()
		Me.fileList = New System.Windows.Forms.ListView()
		Me.listFilename = New System.Windows.Forms.ColumnHeader()
		Me.fullPath = New System.Windows.Forms.ColumnHeader()
		Me.removeItem = New System.Windows.Forms.ContextMenu()
		Me.btnRemoveItem = New System.Windows.Forms.MenuItem()
		Me.txt_folderactivity = New System.Windows.Forms.TextBox()
		Me.NotifyIconEx = New NETXP.Components.NotifyIconEx()
		Me.TabControl2 = New NETXP.Controls.Docking.TabControl()
		Me.TabPage4 = New NETXP.Controls.Docking.TabPage()
		Me.filesInQueue = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.fullBackup = New Arcadia.PowerTouch.PowerButton()
		Me.syncNow = New Arcadia.PowerTouch.PowerButton()
		Me.minuteCounter = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.TabPage5 = New NETXP.Controls.Docking.TabPage()
		Me.delOnDel = New NETXP.Controls.XPCheckBox()
		Me.renameConvention = New System.Windows.Forms.ComboBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.SyncTime = New System.Windows.Forms.NumericUpDown()
		Me.checkUpdates = New Arcadia.PowerTouch.PowerButton()
		Me.logfile = New NETXP.Controls.XPCheckBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.button3 = New Arcadia.PowerTouch.PowerButton()
		Me.button1 = New Arcadia.PowerTouch.PowerButton()
		Me.startMonOnRun = New NETXP.Controls.XPCheckBox()
		Me.saveFolder = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.numberOfCopies = New System.Windows.Forms.NumericUpDown()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.txt_watchpath = New System.Windows.Forms.TextBox()
		Me.startBalloon = New System.Windows.Forms.CheckBox()
		Me.TabPage1 = New NETXP.Controls.Docking.TabPage()
		Me.PowerButton3 = New Arcadia.PowerTouch.PowerButton()
		Me.PowerButton2 = New Arcadia.PowerTouch.PowerButton()
		Me.newEx = New System.Windows.Forms.TextBox()
		Me.exclusions = New System.Windows.Forms.ListBox()
		Me.StartButton = New Arcadia.PowerTouch.PowerButton()
		Me.stopbutton = New Arcadia.PowerTouch.PowerButton()
		Me.closeHide = New Arcadia.PowerTouch.PowerButton()
		Me.PowerButton1 = New Arcadia.PowerTouch.PowerButton()
		Me.noFolder = New System.Windows.Forms.Timer(Me.components)
		Me.transferIcons = New System.Windows.Forms.ImageList(Me.components)
		CType(Me.TabControl2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabControl2.SuspendLayout()
		Me.TabPage4.SuspendLayout()
		Me.TabPage5.SuspendLayout()
		CType(Me.SyncTime, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.numberOfCopies, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabPage1.SuspendLayout()
		Me.SuspendLayout()
		'
		'ContextMenu2
		'
		Me.ContextMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.showWindow, Me.MenuItem5, Me.mnuStart, Me.mnuStop, Me.MenuItem1, Me.MenuItem2, Me.MenuItem3})
		'
		'showWindow
		'
		Me.showWindow.Index = 0
		Me.showWindow.Text = "Show Main Window"
		'
		'MenuItem5
		'
		Me.MenuItem5.Index = 1
		Me.MenuItem5.Text = "-"
		'
		'mnuStart
		'
		Me.mnuStart.Index = 2
		Me.mnuStart.Text = "Start Monitoring"
		'
		'mnuStop
		'
		Me.mnuStop.Index = 3
		Me.mnuStop.Text = "Stop Monitoring"
		'
		'MenuItem1
		'
		Me.MenuItem1.Index = 4
		Me.MenuItem1.Text = "-"
		'
		'MenuItem2
		'
		Me.MenuItem2.Index = 5
		Me.MenuItem2.Text = "About AutoBackup"
		'
		'MenuItem3
		'
		Me.MenuItem3.Index = 6
		Me.MenuItem3.Text = "Quit AutoBackup"
		'
		'FolderDialog1
		'
		Me.FolderDialog1.Description = "Select the folder you wish to watch for new archives"
		'
		'Timer1
		'
		Me.Timer1.Interval = 60000
		'
		'filename
		'
		Me.filename.Location = New System.Drawing.Point(660, 32)
		Me.filename.Name = "filename"
		Me.filename.Size = New System.Drawing.Size(332, 20)
		Me.filename.TabIndex = 6
		Me.filename.Text = ""
		Me.filename.Visible = False
		'
		'fileList
		'
		Me.fileList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.fileList.AutoArrange = False
		Me.fileList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.listFilename, Me.fullPath})
		Me.fileList.ContextMenu = Me.removeItem
		Me.fileList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
		Me.fileList.LabelWrap = False
		Me.fileList.Location = New System.Drawing.Point(8, 112)
		Me.fileList.Name = "fileList"
		Me.fileList.Size = New System.Drawing.Size(288, 134)
		Me.fileList.TabIndex = 22
		Me.fileList.View = System.Windows.Forms.View.Details
		'
		'listFilename
		'
		Me.listFilename.Text = "Filename"
		Me.listFilename.Width = 100
		'
		'fullPath
		'
		Me.fullPath.Text = "Full Path"
		Me.fullPath.Width = 400
		'
		'removeItem
		'
		Me.removeItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.btnRemoveItem})
		'
		'btnRemoveItem
		'
		Me.btnRemoveItem.Index = 0
		Me.btnRemoveItem.Text = "Remove Item"
		'
		'txt_folderactivity
		'
		Me.txt_folderactivity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txt_folderactivity.Location = New System.Drawing.Point(8, 8)
		Me.txt_folderactivity.Multiline = True
		Me.txt_folderactivity.Name = "txt_folderactivity"
		Me.txt_folderactivity.ReadOnly = True
		Me.txt_folderactivity.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txt_folderactivity.Size = New System.Drawing.Size(288, 64)
		Me.txt_folderactivity.TabIndex = 19
		Me.txt_folderactivity.Text = ""
		'
		'NotifyIconEx
		'
		Me.NotifyIconEx.ContextMenu = Me.ContextMenu2
		Me.NotifyIconEx.Icon = CType(resources.GetObject("NotifyIconEx.Icon"), System.Drawing.Icon)
		Me.NotifyIconEx.Text = "AutoBackup"
		Me.NotifyIconEx.Visible = True
		'
		'TabControl2
		'
		Me.TabControl2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TabControl2.BoldSelectedPage = False
		Me.TabControl2.Location = New System.Drawing.Point(0, 0)
		Me.TabControl2.Name = "TabControl2"
		Me.TabControl2.PixelArea = True
		Me.TabControl2.PixelBorder = True
		Me.TabControl2.PositionTop = True
		Me.TabControl2.ShowArrows = False
		Me.TabControl2.ShowClose = False
		Me.TabControl2.ShrinkPagesToFit = False
		Me.TabControl2.Size = New System.Drawing.Size(304, 298)
		Me.TabControl2.TabIndex = 21
		Me.TabControl2.TabPages.AddRange(New NETXP.Controls.Docking.TabPage() {Me.TabPage4, Me.TabPage5, Me.TabPage1})
		'
		'TabPage4
		'
		Me.TabPage4.Controls.Add(Me.filesInQueue)
		Me.TabPage4.Controls.Add(Me.Label8)
		Me.TabPage4.Controls.Add(Me.fullBackup)
		Me.TabPage4.Controls.Add(Me.syncNow)
		Me.TabPage4.Controls.Add(Me.minuteCounter)
		Me.TabPage4.Controls.Add(Me.Label4)
		Me.TabPage4.Controls.Add(Me.txt_folderactivity)
		Me.TabPage4.Controls.Add(Me.fileList)
		Me.TabPage4.Location = New System.Drawing.Point(2, 23)
		Me.TabPage4.Name = "TabPage4"
		Me.TabPage4.Size = New System.Drawing.Size(300, 273)
		Me.TabPage4.TabIndex = 3
		Me.TabPage4.Title = "Activity"
		Me.TabPage4.ToolTipText = "Activity"
		'
		'filesInQueue
		'
		Me.filesInQueue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.filesInQueue.Location = New System.Drawing.Point(240, 256)
		Me.filesInQueue.Name = "filesInQueue"
		Me.filesInQueue.Size = New System.Drawing.Size(56, 16)
		Me.filesInQueue.TabIndex = 28
		Me.filesInQueue.Text = "0"
		'
		'Label8
		'
		Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.Location = New System.Drawing.Point(144, 256)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(96, 16)
		Me.Label8.TabIndex = 27
		Me.Label8.Text = "Files to Process:"
		'
		'fullBackup
		'
		Me.fullBackup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.fullBackup.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(116, Byte), Integer))
		Me.fullBackup.ClickSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.fullBackup.Location = New System.Drawing.Point(208, 80)
		Me.fullBackup.MouseInSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.fullBackup.Name = "fullBackup"
		Me.fullBackup.TabIndex = 26
		Me.fullBackup.Text = "Full Backup"
		Me.fullBackup.XPColorScheme = Arcadia.PowerTouch.PowerButtonEnum.asdXPColorScheme.Default
		'
		'syncNow
		'
		Me.syncNow.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(116, Byte), Integer))
		Me.syncNow.ClickSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.syncNow.Location = New System.Drawing.Point(8, 80)
		Me.syncNow.MouseInSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.syncNow.Name = "syncNow"
		Me.syncNow.TabIndex = 25
		Me.syncNow.Text = "Sync Now"
		Me.syncNow.XPColorScheme = Arcadia.PowerTouch.PowerButtonEnum.asdXPColorScheme.Default
		'
		'minuteCounter
		'
		Me.minuteCounter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.minuteCounter.Location = New System.Drawing.Point(76, 256)
		Me.minuteCounter.Name = "minuteCounter"
		Me.minuteCounter.Size = New System.Drawing.Size(68, 16)
		Me.minuteCounter.TabIndex = 24
		Me.minuteCounter.Text = "0"
		'
		'Label4
		'
		Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.Location = New System.Drawing.Point(8, 256)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(100, 16)
		Me.Label4.TabIndex = 23
		Me.Label4.Text = "Next Sync:"
		'
		'TabPage5
		'
		Me.TabPage5.BackColor = System.Drawing.SystemColors.Control
		Me.TabPage5.Controls.Add(Me.delOnDel)
		Me.TabPage5.Controls.Add(Me.renameConvention)
		Me.TabPage5.Controls.Add(Me.Label6)
		Me.TabPage5.Controls.Add(Me.Label3)
		Me.TabPage5.Controls.Add(Me.SyncTime)
		Me.TabPage5.Controls.Add(Me.checkUpdates)
		Me.TabPage5.Controls.Add(Me.logfile)
		Me.TabPage5.Controls.Add(Me.Label5)
		Me.TabPage5.Controls.Add(Me.button3)
		Me.TabPage5.Controls.Add(Me.button1)
		Me.TabPage5.Controls.Add(Me.startMonOnRun)
		Me.TabPage5.Controls.Add(Me.saveFolder)
		Me.TabPage5.Controls.Add(Me.Label2)
		Me.TabPage5.Controls.Add(Me.numberOfCopies)
		Me.TabPage5.Controls.Add(Me.Label1)
		Me.TabPage5.Controls.Add(Me.txt_watchpath)
		Me.TabPage5.Controls.Add(Me.startBalloon)
		Me.TabPage5.Location = New System.Drawing.Point(2, 23)
		Me.TabPage5.Name = "TabPage5"
		Me.TabPage5.Size = New System.Drawing.Size(300, 273)
		Me.TabPage5.TabIndex = 4
		Me.TabPage5.Title = "Settings"
		Me.TabPage5.ToolTipText = "Settings"
		'
		'delOnDel
		'
		Me.delOnDel.BackColor = System.Drawing.SystemColors.Control
		Me.delOnDel.Checked = True
		Me.delOnDel.CheckState = System.Windows.Forms.CheckState.Checked
		Me.delOnDel.Location = New System.Drawing.Point(20, 192)
		Me.delOnDel.Name = "delOnDel"
		Me.delOnDel.Size = New System.Drawing.Size(256, 16)
		Me.delOnDel.TabIndex = 70
		Me.delOnDel.Text = "Delete backups when original is deleted"
		'
		'renameConvention
		'
		Me.renameConvention.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.renameConvention.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.renameConvention.Items.AddRange(New System.Object() {"filename.ext.bk0000", "bk0000.filename.ext", "filename.bk0000.ext"})
		Me.renameConvention.Location = New System.Drawing.Point(140, 156)
		Me.renameConvention.Name = "renameConvention"
		Me.renameConvention.Size = New System.Drawing.Size(152, 21)
		Me.renameConvention.TabIndex = 68
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(16, 160)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(112, 16)
		Me.Label6.TabIndex = 67
		Me.Label6.Text = "Backup Naming"
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(16, 136)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(200, 16)
		Me.Label3.TabIndex = 66
		Me.Label3.Text = "Perform Sync Every (mins)"
		'
		'SyncTime
		'
		Me.SyncTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.SyncTime.Location = New System.Drawing.Point(236, 132)
		Me.SyncTime.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
		Me.SyncTime.Name = "SyncTime"
		Me.SyncTime.Size = New System.Drawing.Size(56, 20)
		Me.SyncTime.TabIndex = 65
		Me.SyncTime.Value = New Decimal(New Integer() {10, 0, 0, 0})
		'
		'checkUpdates
		'
		Me.checkUpdates.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.checkUpdates.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(116, Byte), Integer))
		Me.checkUpdates.ClickSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.checkUpdates.Location = New System.Drawing.Point(204, 240)
		Me.checkUpdates.MouseInSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.checkUpdates.Name = "checkUpdates"
		Me.checkUpdates.Size = New System.Drawing.Size(80, 24)
		Me.checkUpdates.TabIndex = 64
		Me.checkUpdates.Text = "Updates"
		Me.checkUpdates.XPColorScheme = Arcadia.PowerTouch.PowerButtonEnum.asdXPColorScheme.Default
		'
		'logfile
		'
		Me.logfile.BackColor = System.Drawing.SystemColors.Control
		Me.logfile.Checked = True
		Me.logfile.CheckState = System.Windows.Forms.CheckState.Checked
		Me.logfile.Location = New System.Drawing.Point(20, 244)
		Me.logfile.Name = "logfile"
		Me.logfile.Size = New System.Drawing.Size(256, 16)
		Me.logfile.TabIndex = 62
		Me.logfile.Text = "Create logfile"
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(16, 56)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(168, 16)
		Me.Label5.TabIndex = 61
		Me.Label5.Text = "Backup Destination"
		'
		'button3
		'
		Me.button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.button3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(116, Byte), Integer))
		Me.button3.ClickSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.button3.Location = New System.Drawing.Point(264, 72)
		Me.button3.MouseInSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.button3.Name = "button3"
		Me.button3.Size = New System.Drawing.Size(28, 20)
		Me.button3.TabIndex = 60
		Me.button3.Text = "..."
		Me.button3.XPColorScheme = Arcadia.PowerTouch.PowerButtonEnum.asdXPColorScheme.Default
		'
		'button1
		'
		Me.button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.button1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(116, Byte), Integer))
		Me.button1.ClickSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.button1.Location = New System.Drawing.Point(264, 32)
		Me.button1.MouseInSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.button1.Name = "button1"
		Me.button1.Size = New System.Drawing.Size(28, 20)
		Me.button1.TabIndex = 59
		Me.button1.Text = "..."
		Me.button1.XPColorScheme = Arcadia.PowerTouch.PowerButtonEnum.asdXPColorScheme.Default
		'
		'startMonOnRun
		'
		Me.startMonOnRun.BackColor = System.Drawing.SystemColors.Control
		Me.startMonOnRun.Checked = True
		Me.startMonOnRun.CheckState = System.Windows.Forms.CheckState.Checked
		Me.startMonOnRun.Location = New System.Drawing.Point(20, 216)
		Me.startMonOnRun.Name = "startMonOnRun"
		Me.startMonOnRun.Size = New System.Drawing.Size(256, 20)
		Me.startMonOnRun.TabIndex = 58
		Me.startMonOnRun.Text = "Start Monitoring on run"
		'
		'saveFolder
		'
		Me.saveFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.saveFolder.Location = New System.Drawing.Point(16, 72)
		Me.saveFolder.Name = "saveFolder"
		Me.saveFolder.ReadOnly = True
		Me.saveFolder.Size = New System.Drawing.Size(240, 20)
		Me.saveFolder.TabIndex = 55
		Me.saveFolder.Text = ""
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(16, 108)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(200, 16)
		Me.Label2.TabIndex = 52
		Me.Label2.Text = "Number of copies"
		'
		'numberOfCopies
		'
		Me.numberOfCopies.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.numberOfCopies.Location = New System.Drawing.Point(236, 104)
		Me.numberOfCopies.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
		Me.numberOfCopies.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.numberOfCopies.Name = "numberOfCopies"
		Me.numberOfCopies.Size = New System.Drawing.Size(56, 20)
		Me.numberOfCopies.TabIndex = 51
		Me.numberOfCopies.Value = New Decimal(New Integer() {10, 0, 0, 0})
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(16, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(100, 16)
		Me.Label1.TabIndex = 46
		Me.Label1.Text = "Source Folder"
		'
		'txt_watchpath
		'
		Me.txt_watchpath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txt_watchpath.Location = New System.Drawing.Point(16, 32)
		Me.txt_watchpath.Name = "txt_watchpath"
		Me.txt_watchpath.ReadOnly = True
		Me.txt_watchpath.Size = New System.Drawing.Size(240, 20)
		Me.txt_watchpath.TabIndex = 45
		Me.txt_watchpath.Text = ""
		'
		'startBalloon
		'
		Me.startBalloon.Checked = True
		Me.startBalloon.CheckState = System.Windows.Forms.CheckState.Checked
		Me.startBalloon.Location = New System.Drawing.Point(144, 244)
		Me.startBalloon.Name = "startBalloon"
		Me.startBalloon.Size = New System.Drawing.Size(140, 20)
		Me.startBalloon.TabIndex = 63
		Me.startBalloon.Text = "Show welcome tip"
		Me.startBalloon.Visible = False
		'
		'TabPage1
		'
		Me.TabPage1.Controls.Add(Me.PowerButton3)
		Me.TabPage1.Controls.Add(Me.PowerButton2)
		Me.TabPage1.Controls.Add(Me.newEx)
		Me.TabPage1.Controls.Add(Me.exclusions)
		Me.TabPage1.DockPadding.All = 5
		Me.TabPage1.Location = New System.Drawing.Point(2, 23)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Size = New System.Drawing.Size(300, 273)
		Me.TabPage1.TabIndex = 5
		Me.TabPage1.Title = "Exclusions"
		Me.TabPage1.ToolTipText = "Exclusions"
		'
		'PowerButton3
		'
		Me.PowerButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.PowerButton3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(116, Byte), Integer))
		Me.PowerButton3.ClickSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.PowerButton3.Location = New System.Drawing.Point(256, 28)
		Me.PowerButton3.MouseInSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.PowerButton3.Name = "PowerButton3"
		Me.PowerButton3.Size = New System.Drawing.Size(40, 24)
		Me.PowerButton3.TabIndex = 3
		Me.PowerButton3.Text = "Del"
		Me.PowerButton3.XPColorScheme = Arcadia.PowerTouch.PowerButtonEnum.asdXPColorScheme.Default
		'
		'PowerButton2
		'
		Me.PowerButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.PowerButton2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(116, Byte), Integer))
		Me.PowerButton2.ClickSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.PowerButton2.Location = New System.Drawing.Point(216, 28)
		Me.PowerButton2.MouseInSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.PowerButton2.Name = "PowerButton2"
		Me.PowerButton2.Size = New System.Drawing.Size(40, 24)
		Me.PowerButton2.TabIndex = 2
		Me.PowerButton2.Text = "Add"
		Me.PowerButton2.XPColorScheme = Arcadia.PowerTouch.PowerButtonEnum.asdXPColorScheme.Default
		'
		'newEx
		'
		Me.newEx.Dock = System.Windows.Forms.DockStyle.Top
		Me.newEx.Location = New System.Drawing.Point(5, 5)
		Me.newEx.Name = "newEx"
		Me.newEx.Size = New System.Drawing.Size(290, 20)
		Me.newEx.TabIndex = 1
		Me.newEx.Text = ""
		'
		'exclusions
		'
		Me.exclusions.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.exclusions.Location = New System.Drawing.Point(5, 56)
		Me.exclusions.Name = "exclusions"
		Me.exclusions.ScrollAlwaysVisible = True
		Me.exclusions.Size = New System.Drawing.Size(290, 212)
		Me.exclusions.TabIndex = 0
		'
		'StartButton
		'
		Me.StartButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.StartButton.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(116, Byte), Integer))
		Me.StartButton.ClickSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.StartButton.Location = New System.Drawing.Point(4, 302)
		Me.StartButton.MouseInSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.StartButton.Name = "StartButton"
		Me.StartButton.Size = New System.Drawing.Size(56, 25)
		Me.StartButton.TabIndex = 22
		Me.StartButton.Text = "Start"
		Me.StartButton.XPColorScheme = Arcadia.PowerTouch.PowerButtonEnum.asdXPColorScheme.Default
		'
		'stopbutton
		'
		Me.stopbutton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.stopbutton.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(116, Byte), Integer))
		Me.stopbutton.ClickSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.stopbutton.Enabled = False
		Me.stopbutton.Location = New System.Drawing.Point(64, 302)
		Me.stopbutton.MouseInSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.stopbutton.Name = "stopbutton"
		Me.stopbutton.Size = New System.Drawing.Size(52, 24)
		Me.stopbutton.TabIndex = 23
		Me.stopbutton.Text = "Stop"
		Me.stopbutton.XPColorScheme = Arcadia.PowerTouch.PowerButtonEnum.asdXPColorScheme.Default
		'
		'closeHide
		'
		Me.closeHide.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.closeHide.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(116, Byte), Integer))
		Me.closeHide.ClickSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.closeHide.Location = New System.Drawing.Point(216, 302)
		Me.closeHide.MouseInSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.closeHide.Name = "closeHide"
		Me.closeHide.Size = New System.Drawing.Size(80, 24)
		Me.closeHide.TabIndex = 24
		Me.closeHide.Text = "Close/Hide"
		Me.closeHide.XPColorScheme = Arcadia.PowerTouch.PowerButtonEnum.asdXPColorScheme.Default
		'
		'PowerButton1
		'
		Me.PowerButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.PowerButton1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(116, Byte), Integer))
		Me.PowerButton1.ClickSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.PowerButton1.Location = New System.Drawing.Point(188, 302)
		Me.PowerButton1.MouseInSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.Default
		Me.PowerButton1.Name = "PowerButton1"
		Me.PowerButton1.Size = New System.Drawing.Size(24, 24)
		Me.PowerButton1.TabIndex = 25
		Me.PowerButton1.Text = "?"
		Me.PowerButton1.XPColorScheme = Arcadia.PowerTouch.PowerButtonEnum.asdXPColorScheme.Default
		'
		'noFolder
		'
		Me.noFolder.Interval = 300000
		'
		'transferIcons
		'
		Me.transferIcons.ImageSize = New System.Drawing.Size(16, 16)
		Me.transferIcons.ImageStream = CType(resources.GetObject("transferIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.transferIcons.TransparentColor = System.Drawing.Color.Transparent
		'
		'AutoBackup
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(304, 332)
		Me.Controls.Add(Me.PowerButton1)
		Me.Controls.Add(Me.closeHide)
		Me.Controls.Add(Me.stopbutton)
		Me.Controls.Add(Me.StartButton)
		Me.Controls.Add(Me.TabControl2)
		Me.Controls.Add(Me.filename)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(312, 366)
		Me.Name = "AutoBackup"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "AutoBackup"
		CType(Me.TabControl2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TabControl2.ResumeLayout(False)
		Me.TabPage4.ResumeLayout(False)
		Me.TabPage5.ResumeLayout(False)
		CType(Me.SyncTime, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.numberOfCopies, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TabPage1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
