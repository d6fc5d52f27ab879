''' <summary>
''' Level bars drawn into a PictureBox's image.
''' </summary>
Module Module_FillBars

	''' <summary>
	''' Fills the box from the bottom up to Value (0..1) with FillColor, the rest with BackColor,
	''' leaving Border pixels of BackColor around the bar.
	''' </summary>
	Friend Sub FillPictureBoxVertical(ByVal pbox As PictureBox, ByVal Value As Double, ByVal BackColor As Color, ByVal FillColor As Color, ByVal Border As Integer)
		Dim w As Integer = Math.Max(1, pbox.ClientSize.Width)
		Dim h As Integer = Math.Max(1, pbox.ClientSize.Height)
		If pbox.Image Is Nothing OrElse pbox.Image.Width <> w OrElse pbox.Image.Height <> h Then pbox.Image = New Bitmap(w, h)
		Value = Math.Max(0, Math.Min(1, Value))
		Dim filled As Integer = CInt((h - 2 * Border) * Value)
		Using g As Graphics = Graphics.FromImage(pbox.Image)
			g.Clear(BackColor)
			Using b As New SolidBrush(FillColor)
				g.FillRectangle(b, Border, h - Border - filled, w - 2 * Border, filled)
			End Using
		End Using
		pbox.Invalidate()
	End Sub

End Module
