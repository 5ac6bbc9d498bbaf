' Exposes a Short form property that reads and writes the _dayOffset field directly, without
' validation.
Option Strict Off
Option Explicit On

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
	Public Property CurrentTabIndex() As Short
		Get
			Return _dayOffset
		End Get
		Set(ByVal Value As Short)
			_dayOffset = Value
		End Set
	End Property
End Class
