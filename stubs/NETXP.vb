' Stand-in for the NETXP control library (NotifyIconEx, XPCheckBox, XPGroupBox and the docking
' TabControl), which no package registry serves. Only the members that the product's designers use
' are here, and each hands its work on to the matching Windows Forms control.
Namespace NETXP.Components

	Public Enum NotifyInfoFlags
		NIIF_INFO = 1
	End Enum

	''' <summary>A tray icon with balloon tips, on a Windows Forms NotifyIcon.</summary>
	Public Class NotifyIconEx
		Inherits Component

		Private WithEvents trayIcon As New NotifyIcon()
		Public Event DoubleClick As EventHandler

		Public Sub New()
			' End finalizes every object under Mono; the tray icon's finalizer would then wait on X events
			' that the stopped UI thread never delivers (a stall of up to 40 s), so it is kept out of them.
			GC.SuppressFinalize(trayIcon)
		End Sub

		Public Property Icon() As Icon
			Get
				Return trayIcon.Icon
			End Get
			Set(ByVal value As Icon)
				trayIcon.Icon = value
			End Set
		End Property

		Public Property Text() As String
			Get
				Return trayIcon.Text
			End Get
			Set(ByVal value As String)
				' The tray's tooltip holds at most 63 characters.
				trayIcon.Text = Microsoft.VisualBasic.Left(value, 63)
			End Set
		End Property

		Public Property Visible() As Boolean
			Get
				Return trayIcon.Visible
			End Get
			Set(ByVal value As Boolean)
				trayIcon.Visible = value
			End Set
		End Property

		Public Property ContextMenu() As ContextMenu
			Get
				Return trayIcon.ContextMenu
			End Get
			Set(ByVal value As ContextMenu)
				trayIcon.ContextMenu = value
			End Set
		End Property

		Public Sub ShowBalloon(ByVal title As String, ByVal text As String, ByVal flags As NotifyInfoFlags, ByVal timeout As Integer)
			trayIcon.ShowBalloonTip(timeout, title, text, ToolTipIcon.Info)
		End Sub

		''' <summary>Takes the icon out of the tray.</summary>
		Public Sub Remove()
			trayIcon.Visible = False
			trayIcon.Dispose()
		End Sub

		Private Sub trayIcon_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles trayIcon.DoubleClick
			RaiseEvent DoubleClick(Me, e)
		End Sub
	End Class

End Namespace

Namespace NETXP.Controls

	Public Class XPCheckBox
		Inherits CheckBox
	End Class

	Public Class XPGroupBox
		Inherits GroupBox
	End Class

End Namespace

Namespace NETXP.Controls.Docking

	''' <summary>The docking tab control, on the Windows Forms TabControl; its style settings are kept, not drawn.</summary>
	Public Class TabControl
		Inherits System.Windows.Forms.TabControl
		Implements ISupportInitialize

		Public Property BoldSelectedPage As Boolean
		Public Property PixelArea As Boolean
		Public Property PixelBorder As Boolean
		Public Property PositionTop As Boolean = True
		Public Property ShowArrows As Boolean
		Public Property ShowClose As Boolean
		Public Property ShrinkPagesToFit As Boolean

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
		End Sub
	End Class

	''' <summary>A page of the docking tab control; Title is the tab's text.</summary>
	Public Class TabPage
		Inherits System.Windows.Forms.TabPage

		Public Property Title() As String
			Get
				Return Text
			End Get
			Set(ByVal value As String)
				Text = value
			End Set
		End Property

		' The tab control sizes its pages, and the page's anchors then place its controls; scaling
		' the page with the form as well would stretch them past the page's edge.
		Protected Overrides Sub ScaleCore(ByVal dx As Single, ByVal dy As Single)
		End Sub
	End Class

End Namespace
