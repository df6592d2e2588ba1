Partial Class autoUpdate

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnCheckFor As Arcadia.PowerTouch.PowerButton
    Friend WithEvents XpGroupBox1 As NETXP.Controls.XPGroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSettings As Arcadia.PowerTouch.PowerButton
    Friend WithEvents PASVOn As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ftpPortNum As System.Windows.Forms.TextBox
    Friend WithEvents ftpPort As System.Windows.Forms.Label
    Friend WithEvents CurrentVersion As System.Windows.Forms.Label
    Friend WithEvents pasvTrans As System.Windows.Forms.Label
    Friend WithEvents updateVersion As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents updateSpeed As System.Windows.Forms.Label
    Friend WithEvents downloadProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents performUpdate As Arcadia.PowerTouch.PowerButton
    Friend WithEvents settingsBox As NETXP.Controls.XPGroupBox
    Friend WithEvents ignoreUpdate As Arcadia.PowerTouch.PowerButton
    Friend WithEvents installUpdate As Arcadia.PowerTouch.PowerButton
    Friend WithEvents stopDownload As Arcadia.PowerTouch.PowerButton
    Friend WithEvents updateBox As NETXP.Controls.XPGroupBox
    Friend WithEvents updateTag As System.Windows.Forms.Label
    Friend WithEvents Ftp1 As DevPower.Net.Ftp

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(autoUpdate))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.updateTag = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.XpGroupBox1 = New NETXP.Controls.XPGroupBox
        Me.CurrentVersion = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.updateVersion = New System.Windows.Forms.Label
        Me.performUpdate = New Arcadia.PowerTouch.PowerButton
        Me.ignoreUpdate = New Arcadia.PowerTouch.PowerButton
        Me.updateBox = New NETXP.Controls.XPGroupBox
        Me.updateSpeed = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.downloadProgress = New System.Windows.Forms.ProgressBar
        Me.installUpdate = New Arcadia.PowerTouch.PowerButton
        Me.stopDownload = New Arcadia.PowerTouch.PowerButton
        Me.Ftp1 = New DevPower.Net.Ftp(Me.components)
        Me.btnSettings = New Arcadia.PowerTouch.PowerButton
        Me.settingsBox = New NETXP.Controls.XPGroupBox
        Me.PASVOn = New System.Windows.Forms.CheckBox
        Me.ftpPortNum = New System.Windows.Forms.TextBox
        Me.pasvTrans = New System.Windows.Forms.Label
        Me.ftpPort = New System.Windows.Forms.Label
        Me.btnCheckFor = New Arcadia.PowerTouch.PowerButton
        Me.Panel1.SuspendLayout()
        Me.XpGroupBox1.SuspendLayout()
        Me.updateBox.SuspendLayout()
        Me.settingsBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.updateTag)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(424, 72)
        Me.Panel1.TabIndex = 101
        '
        'updateTag
        '
        Me.updateTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.updateTag.Location = New System.Drawing.Point(96, 21)
        Me.updateTag.Name = "updateTag"
        Me.updateTag.Size = New System.Drawing.Size(320, 23)
        Me.updateTag.TabIndex = 101
        Me.updateTag.Text = "AutoUpdate"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(72, 72)
        Me.PictureBox1.TabIndex = 100
        Me.PictureBox1.TabStop = False
        '
        'XpGroupBox1
        '
        Me.XpGroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.XpGroupBox1.Controls.Add(Me.CurrentVersion)
        Me.XpGroupBox1.Controls.Add(Me.Label3)
        Me.XpGroupBox1.Controls.Add(Me.Label2)
        Me.XpGroupBox1.Controls.Add(Me.updateVersion)
        Me.XpGroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.XpGroupBox1.Location = New System.Drawing.Point(8, 80)
        Me.XpGroupBox1.Name = "XpGroupBox1"
        Me.XpGroupBox1.Size = New System.Drawing.Size(408, 72)
        Me.XpGroupBox1.TabIndex = 102
        Me.XpGroupBox1.TabStop = False
        Me.XpGroupBox1.Text = "Details"
        '
        'CurrentVersion
        '
        Me.CurrentVersion.Location = New System.Drawing.Point(192, 24)
        Me.CurrentVersion.Name = "CurrentVersion"
        Me.CurrentVersion.Size = New System.Drawing.Size(208, 16)
        Me.CurrentVersion.TabIndex = 2
        Me.CurrentVersion.Text = "Checking"
        Me.CurrentVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 16)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Online Version:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Current Version:"
        '
        'updateVersion
        '
        Me.updateVersion.Location = New System.Drawing.Point(192, 48)
        Me.updateVersion.Name = "updateVersion"
        Me.updateVersion.Size = New System.Drawing.Size(208, 16)
        Me.updateVersion.TabIndex = 3
        Me.updateVersion.Text = "Checking..."
        Me.updateVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'performUpdate
        '
        Me.performUpdate.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.performUpdate.ClickSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.asdNoSound
        Me.performUpdate.Location = New System.Drawing.Point(8, 160)
        Me.performUpdate.MouseInSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.asdNoSound
        Me.performUpdate.Name = "performUpdate"
        Me.performUpdate.Size = New System.Drawing.Size(112, 24)
        Me.performUpdate.TabIndex = 103
        Me.performUpdate.Text = "Download Update"
        Me.performUpdate.XPColorScheme = Arcadia.PowerTouch.PowerButtonEnum.asdXPColorScheme.asdBlue
        '
        'ignoreUpdate
        '
        Me.ignoreUpdate.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.ignoreUpdate.ClickSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.asdNoSound
        Me.ignoreUpdate.Location = New System.Drawing.Point(304, 160)
        Me.ignoreUpdate.MouseInSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.asdNoSound
        Me.ignoreUpdate.Name = "ignoreUpdate"
        Me.ignoreUpdate.Size = New System.Drawing.Size(112, 24)
        Me.ignoreUpdate.TabIndex = 104
        Me.ignoreUpdate.Text = "Cancel"
        Me.ignoreUpdate.XPColorScheme = Arcadia.PowerTouch.PowerButtonEnum.asdXPColorScheme.asdBlue
        '
        'updateBox
        '
        Me.updateBox.BackColor = System.Drawing.SystemColors.Control
        Me.updateBox.Controls.Add(Me.updateSpeed)
        Me.updateBox.Controls.Add(Me.Label4)
        Me.updateBox.Controls.Add(Me.downloadProgress)
        Me.updateBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.updateBox.Location = New System.Drawing.Point(8, 80)
        Me.updateBox.Name = "updateBox"
        Me.updateBox.Size = New System.Drawing.Size(408, 72)
        Me.updateBox.TabIndex = 106
        Me.updateBox.TabStop = False
        Me.updateBox.Text = "Update Progress"
        Me.updateBox.Visible = False
        '
        'updateSpeed
        '
        Me.updateSpeed.Location = New System.Drawing.Point(56, 24)
        Me.updateSpeed.Name = "updateSpeed"
        Me.updateSpeed.Size = New System.Drawing.Size(344, 16)
        Me.updateSpeed.TabIndex = 108
        Me.updateSpeed.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 107
        Me.Label4.Text = "Activity:"
        '
        'downloadProgress
        '
        Me.downloadProgress.Location = New System.Drawing.Point(8, 48)
        Me.downloadProgress.Name = "downloadProgress"
        Me.downloadProgress.Size = New System.Drawing.Size(392, 16)
        Me.downloadProgress.TabIndex = 106
        '
        'installUpdate
        '
        Me.installUpdate.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.installUpdate.ClickSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.asdNoSound
        Me.installUpdate.DownFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.installUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.installUpdate.Location = New System.Drawing.Point(8, 160)
        Me.installUpdate.MouseInFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.installUpdate.MouseInSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.asdNoSound
        Me.installUpdate.Name = "installUpdate"
        Me.installUpdate.Size = New System.Drawing.Size(112, 24)
        Me.installUpdate.TabIndex = 107
        Me.installUpdate.Text = "Install Update"
        Me.installUpdate.Visible = False
        Me.installUpdate.XPColorScheme = Arcadia.PowerTouch.PowerButtonEnum.asdXPColorScheme.asdBlue
        '
        'stopDownload
        '
        Me.stopDownload.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.stopDownload.ClickSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.asdNoSound
        Me.stopDownload.Location = New System.Drawing.Point(304, 160)
        Me.stopDownload.MouseInSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.asdNoSound
        Me.stopDownload.Name = "stopDownload"
        Me.stopDownload.Size = New System.Drawing.Size(112, 24)
        Me.stopDownload.TabIndex = 108
        Me.stopDownload.Text = "Stop Download"
        Me.stopDownload.Visible = False
        Me.stopDownload.XPColorScheme = Arcadia.PowerTouch.PowerButtonEnum.asdXPColorScheme.asdBlue
        '
        'Ftp1
        '
        Me.Ftp1.ConnectTimeOutMS = 6000
        Me.Ftp1.Passive = True
        Me.Ftp1.Password = "<FTP_PASSWORD>"
        Me.Ftp1.Server = "ftp.updates.example"
        Me.Ftp1.Username = "<FTP_USERNAME>"
        '
        'btnSettings
        '
        Me.btnSettings.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.btnSettings.ClickSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.asdNoSound
        Me.btnSettings.Location = New System.Drawing.Point(160, 160)
        Me.btnSettings.MouseInSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.asdNoSound
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(104, 24)
        Me.btnSettings.TabIndex = 109
        Me.btnSettings.Text = "Settings"
        Me.btnSettings.XPColorScheme = Arcadia.PowerTouch.PowerButtonEnum.asdXPColorScheme.asdBlue
        '
        'settingsBox
        '
        Me.settingsBox.BackColor = System.Drawing.SystemColors.Control
        Me.settingsBox.Controls.Add(Me.PASVOn)
        Me.settingsBox.Controls.Add(Me.ftpPortNum)
        Me.settingsBox.Controls.Add(Me.pasvTrans)
        Me.settingsBox.Controls.Add(Me.ftpPort)
        Me.settingsBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.settingsBox.Location = New System.Drawing.Point(8, 80)
        Me.settingsBox.Name = "settingsBox"
        Me.settingsBox.Size = New System.Drawing.Size(408, 72)
        Me.settingsBox.TabIndex = 110
        Me.settingsBox.TabStop = False
        Me.settingsBox.Text = "Settings"
        '
        'PASVOn
        '
        Me.PASVOn.Checked = True
        Me.PASVOn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PASVOn.Location = New System.Drawing.Point(332, 44)
        Me.PASVOn.Name = "PASVOn"
        Me.PASVOn.Size = New System.Drawing.Size(64, 24)
        Me.PASVOn.TabIndex = 3
        Me.PASVOn.Text = "PASV"
        '
        'ftpPortNum
        '
        Me.ftpPortNum.Location = New System.Drawing.Point(328, 20)
        Me.ftpPortNum.Name = "ftpPortNum"
        Me.ftpPortNum.Size = New System.Drawing.Size(68, 20)
        Me.ftpPortNum.TabIndex = 2
        Me.ftpPortNum.Text = "21"
        Me.ftpPortNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pasvTrans
        '
        Me.pasvTrans.Location = New System.Drawing.Point(8, 48)
        Me.pasvTrans.Name = "pasvTrans"
        Me.pasvTrans.Size = New System.Drawing.Size(128, 16)
        Me.pasvTrans.TabIndex = 1
        Me.pasvTrans.Text = "FTP PASV Mode:"
        '
        'ftpPort
        '
        Me.ftpPort.Location = New System.Drawing.Point(8, 24)
        Me.ftpPort.Name = "ftpPort"
        Me.ftpPort.Size = New System.Drawing.Size(128, 16)
        Me.ftpPort.TabIndex = 0
        Me.ftpPort.Text = "FTP Port Number:"
        '
        'btnCheckFor
        '
        Me.btnCheckFor.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.btnCheckFor.ClickSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.asdNoSound
        Me.btnCheckFor.Location = New System.Drawing.Point(8, 160)
        Me.btnCheckFor.MouseInSound = Arcadia.PowerTouch.PowerButtonEnum.asdClickSound.asdNoSound
        Me.btnCheckFor.Name = "btnCheckFor"
        Me.btnCheckFor.Size = New System.Drawing.Size(112, 24)
        Me.btnCheckFor.TabIndex = 111
        Me.btnCheckFor.Text = "Check for update"
        Me.btnCheckFor.Visible = False
        Me.btnCheckFor.XPColorScheme = Arcadia.PowerTouch.PowerButtonEnum.asdXPColorScheme.asdBlue
        '
        'autoUpdate
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(424, 192)
        Me.Controls.Add(Me.btnCheckFor)
        Me.Controls.Add(Me.btnSettings)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.XpGroupBox1)
        Me.Controls.Add(Me.stopDownload)
        Me.Controls.Add(Me.ignoreUpdate)
        Me.Controls.Add(Me.performUpdate)
        Me.Controls.Add(Me.installUpdate)
        Me.Controls.Add(Me.updateBox)
        Me.Controls.Add(Me.settingsBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "autoUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AutoUpdate"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.XpGroupBox1.ResumeLayout(False)
        Me.updateBox.ResumeLayout(False)
        Me.settingsBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
