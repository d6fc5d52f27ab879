' Panel base that turns on double-buffered, user-drawn painting that fully repaints on every
' resize.
Option Strict On
Option Explicit On
Option Infer Off

<System.ComponentModel.DesignerCategory("")> _
Public Class BufferedPanel
	Inherits Panel


	Public Sub New()
		MyBase.New()

		SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
	End Sub
End Class
