' Draws a fixed-size banner: an optional layered gradient background, then two captions turned
' into filled outline paths. The background flag is the only state, and setting it through the
' property repaints at once. All drawing happens in the Paint handler on the double-buffered base.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Drawing.Drawing2D


Class ctlLogo
	Inherits BufferedPanel


	Private mc_DrawBackground As Boolean


	Public Sub New()
		MyBase.New()

		mc_DrawBackground = True
		' The paint arithmetic below is worked for this 288x115 default; other sizes place the
		' bands from ClientSize.
		Me.ClientSize = New Size(288, 115)
	End Sub

	Public Property DrawBackground() As Boolean
		Get
			Return mc_DrawBackground
		End Get
		Set(ByVal Value As Boolean)
			mc_DrawBackground = Value
			' Refresh draws the new setting before the setter returns.
			Me.Refresh()
		End Set
	End Property

	' ******************************************************************************************
	' 
	' Name...........:	bpLogo_Paint
	' 
	' Purpose........:	Draws the application logo.
	' 
	' Inputs.........:	sender	-	The sender of the event.
	'					e		-	The event parameters.
	' 
	' ******************************************************************************************
	Private Sub bpLogo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		Dim styleBrush As LinearGradientBrush
		Dim shadowBrush As LinearGradientBrush
		Dim clearBrush As LinearGradientBrush
		Dim appNamePath As GraphicsPath
		Dim titlePath As GraphicsPath

		e.Graphics.SmoothingMode = SmoothingMode.HighQuality

		If mc_DrawBackground Then
			styleBrush = New LinearGradientBrush(New Point(0, 0), New Point(0, Me.ClientSize.Height), Color.White, Color.Black)
			Using styleBrush
				e.Graphics.FillRectangle(styleBrush, New Rectangle(New Point(0, 0), Me.ClientSize))
			End Using

			shadowBrush = New LinearGradientBrush(New Point(0, 0), New Point(0, Me.ClientSize.Height), AlphaColor(Color.White, 128), AlphaColor(Color.Black, 128))
			Using shadowBrush
				' Covers the top half: 115 / 2 = 57.5, which CType rounds to even, giving 58 rows.
				e.Graphics.FillRectangle(shadowBrush, New Rectangle(0, 0, Me.ClientSize.Width, CType((Me.ClientSize.Height / 2), Integer)))
			End Using

			clearBrush = New LinearGradientBrush(New Point(0, 0), New Point(0, Me.ClientSize.Height), BlendColor(Color.Black, Color.White, 64), Color.Black)
			Using clearBrush
				' y = CType(53.5) = 54 and height = CType(61.5) = 62, so this band overlaps the
				' shadow by 4 rows and reaches the bottom.
				e.Graphics.FillRectangle(clearBrush, New Rectangle(0, CType(CType(Me.ClientSize.Height, Double) / 2 - 4, Integer), Me.ClientSize.Width, CType((Me.ClientSize.Height / 2) + 4, Integer)))
			End Using
		End If

		e.Graphics.InterpolationMode = InterpolationMode.HighQualityBilinear

		Using appNameFont As New Font("Arial", 14, FontStyle.Bold Or FontStyle.Bold, GraphicsUnit.Pixel)
			' The path outlives the font, which is disposed once the path is built.
			appNamePath = StringToPath(e.Graphics, "taldenia Productions", appNameFont)
		End Using
		Using appNamePath
			Dim offsetMatrix As New Matrix()

			offsetMatrix.Translate(20, 4, MatrixOrder.Append)
			appNamePath.Transform(offsetMatrix)

			e.Graphics.FillPath(Brushes.DarkGray, appNamePath)
		End Using

		Using titleFont As New Font("Arial", 40, FontStyle.Bold Or FontStyle.Bold, GraphicsUnit.Pixel)
			titlePath = StringToPath(e.Graphics, "Image Filters", titleFont)
		End Using
		Using titlePath
			Dim offsetMatrix As New Matrix()

			offsetMatrix.Translate(20, 12, MatrixOrder.Append)
			titlePath.Transform(offsetMatrix)

			' At 115 high the clip is CType(54.5) = 54 rows, so title pixels below row 54 are not
			' drawn; the clip stays on this Graphics, so anything drawn after it would be clipped
			' too.
			e.Graphics.SetClip(New Rectangle(0, 0, Me.ClientSize.Width, CType((Me.ClientSize.Height / 2 - 3), Integer)))
			Using titleBrush As New SolidBrush(AlphaColor(Color.Black, 159))
				e.Graphics.FillPath(titleBrush, titlePath)
			End Using
		End Using
	End Sub
End Class
