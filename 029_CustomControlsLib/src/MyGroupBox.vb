''' <summary>
''' GroupBox drawn with a rounded frame and its caption on a small filled label.
''' </summary>
Public Class MyGroupBox
    Inherits GroupBox

    Public Sub New()
        ' UserPaint with AllPaintingInWmPaint hands all drawing to OnPaint, and the double buffer
        ' stops flicker. ResizeRedraw repaints the whole frame on every resize.
        ' SupportsTransparentBackColor allows a BackColor with alpha below 255.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer _
                 Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Dim textSize As Size = TextRenderer.MeasureText(g, Text, Font)
        ' The frame's top edge runs through the middle of the caption, so a caption 16 pixels high
        ' puts it at Y 8.
        Dim top As Integer = textSize.Height \ 2
        Dim r As New Rectangle(0, top, Width - 1, Height - top - 1)
        Const radius As Integer = 6
        Using path As New Drawing2D.GraphicsPath
            ' Four 90-degree arcs of radius 6 go clockwise from the top-left corner. Each arc is
            ' joined to the next by a straight side, and CloseFigure adds the left side.
            path.AddArc(r.Left, r.Top, radius * 2, radius * 2, 180, 90)
            path.AddArc(r.Right - radius * 2, r.Top, radius * 2, radius * 2, 270, 90)
            path.AddArc(r.Right - radius * 2, r.Bottom - radius * 2, radius * 2, radius * 2, 0, 90)
            path.AddArc(r.Left, r.Bottom - radius * 2, radius * 2, radius * 2, 90, 90)
            path.CloseFigure()
            Using p As New Pen(If(Enabled, SystemColors.ControlDark, SystemColors.GrayText))
                g.DrawPath(p, path)
            End Using
        End Using
        If Text.Length > 0 Then
            Dim label As New Rectangle(8, 0, textSize.Width + 4, textSize.Height)
            ' The label is filled to hide the frame line behind the caption. A BackColor with
            ' alpha 0 would let the line show through, so the Control colour is used then.
            Using b As New SolidBrush(If(BackColor.A = 0, SystemColors.Control, BackColor))
                g.FillRectangle(b, label)
            End Using
            TextRenderer.DrawText(g, Text, Font, label, If(Enabled, ForeColor, SystemColors.GrayText), _
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix)
        End If
    End Sub

End Class
