' Stand-in for the PowerTouch PowerButton control, which no package registry serves: a Windows
' Forms Button that keeps the designer's look-and-sound settings; the sounds are not played.
Namespace Arcadia.PowerTouch

	Public Class PowerButtonEnum
		Public Enum asdClickSound
			[Default]
			asdNoSound
		End Enum

		Public Enum asdXPColorScheme
			[Default]
			asdBlue
		End Enum
	End Class

	Public Class PowerButton
		Inherits Button

		Public Property BorderColor As Color
		Public Property ClickSound As PowerButtonEnum.asdClickSound
		Public Property MouseInSound As PowerButtonEnum.asdClickSound
		Public Property XPColorScheme As PowerButtonEnum.asdXPColorScheme
		Public Property DownFont As Font
		Public Property MouseInFont As Font
	End Class

End Namespace
