''' <summary>
''' The About window: the product's name, description and version from _static, and the licensee
''' and company that the caller fills in.
''' </summary>
Public Class about
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Friend WithEvents product As System.Windows.Forms.Label
	Friend WithEvents description As System.Windows.Forms.Label
	Friend WithEvents version As System.Windows.Forms.Label
	''' <summary>
	''' InitializeComponent gives licencedTo and company no text, so both stay empty until the code
	''' that opens the window fills them.
	''' </summary>
	Friend WithEvents licencedTo As System.Windows.Forms.Label
	Friend WithEvents company As System.Windows.Forms.Label

	Private Sub InitializeComponent()
		Me.product = New System.Windows.Forms.Label()
		Me.description = New System.Windows.Forms.Label()
		Me.version = New System.Windows.Forms.Label()
		Me.licencedTo = New System.Windows.Forms.Label()
		Me.company = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'product
		'
		Me.product.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.product.Location = New System.Drawing.Point(16, 16)
		Me.product.Name = "product"
		Me.product.Size = New System.Drawing.Size(264, 24)
		Me.product.Text = UpdateID
		'
		'description
		'
		Me.description.Location = New System.Drawing.Point(16, 44)
		Me.description.Name = "description"
		Me.description.Size = New System.Drawing.Size(264, 16)
		Me.description.Text = productBrief
		'
		'version
		'
		Me.version.Location = New System.Drawing.Point(16, 64)
		Me.version.Name = "version"
		Me.version.Size = New System.Drawing.Size(264, 16)
		Me.version.Text = "Version " & VersionMajor & "." & VersionMinor & "." & VersionRevision & " build " & VersionBuild
		'
		'licencedTo
		'
		Me.licencedTo.Location = New System.Drawing.Point(16, 92)
		Me.licencedTo.Name = "licencedTo"
		Me.licencedTo.Size = New System.Drawing.Size(264, 16)
		'
		'company
		'
		Me.company.Location = New System.Drawing.Point(16, 112)
		Me.company.Name = "company"
		Me.company.Size = New System.Drawing.Size(264, 16)
		'
		'about
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(296, 140)
		Me.Controls.Add(Me.product)
		Me.Controls.Add(Me.description)
		Me.Controls.Add(Me.version)
		Me.Controls.Add(Me.licencedTo)
		Me.Controls.Add(Me.company)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "about"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "About " & UpdateID
		Me.ResumeLayout(False)
	End Sub
End Class
