Imports System.Drawing.Drawing2D

''' <summary>
''' A button drawn in the Vista style: a rounded face with a glossy upper half that lights up
''' under the mouse and darkens while pressed. Being a Button, it serves as a form's
''' AcceptButton or CancelButton.
''' </summary>
Public Class VistaButton
    Inherits Button

    ''' <summary>
    ''' True only while the left button is held over the control; mouse up and mouse leave clear it,
    ''' so the pressed face never sticks after dragging out.
    ''' </summary>
    Private m_bPressed As Boolean

    ''' <summary>
    ''' Mouse transitions only repaint; OnPaint works out hover from the pointer itself, so no hover
    ''' flag is kept.
    ''' </summary>
    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        Me.Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        m_bPressed = False
        Me.Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ' A right or middle press leaves the face unpressed.
        m_bPressed = (e.Button = MouseButtons.Left)
        Me.Invalidate()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        m_bPressed = False
        Me.Invalidate()
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        ' Read from the pointer, as a button disabled under it gets no MouseLeave.
        Dim bHover As Boolean = Me.ClientRectangle.Contains(Me.PointToClient(Control.MousePosition))
        ' One pixel short of the right and bottom edges, so the border pen drawn on the path stays
        ' inside the client area.
        Dim rc As New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
        Dim cTop As Color = Color.FromArgb(242, 242, 242)
        Dim cBottom As Color = Color.FromArgb(207, 207, 207)

        g.SmoothingMode = SmoothingMode.AntiAlias
        ' Paints the parent's background first, so the corners outside the rounded path blend with
        ' the surface behind.
        g.Clear(If(Me.Parent Is Nothing, SystemColors.Control, Me.Parent.BackColor))
        ' Disabled beats pressed, and pressed beats hover; otherwise the default grey gradient
        ' stays.
        If Not Me.Enabled Then
            cTop = Color.FromArgb(244, 244, 244)
            cBottom = cTop
        ElseIf m_bPressed Then
            cTop = Color.FromArgb(229, 244, 252)
            cBottom = Color.FromArgb(152, 209, 239)
        ElseIf bHover Then
            cTop = Color.FromArgb(234, 246, 253)
            cBottom = Color.FromArgb(190, 230, 253)
        End If

        Using path As GraphicsPath = RoundRect(rc, 3)
            ' Lower half in the darker shade, upper half glossy.
            Using br As New LinearGradientBrush(rc, cTop, cBottom, LinearGradientMode.Vertical)
                g.FillPath(br, path)
            End Using
            ' Covers the upper half, one pixel in from the border; white at alpha 110 when
            ' enabled, fully clear when disabled.
            Dim rcGloss As New Rectangle(1, 1, rc.Width - 1, rc.Height \ 2)
            Using br As New SolidBrush(Color.FromArgb(If(Me.Enabled, 110, 0), Color.White))
                g.FillRectangle(br, rcGloss)
            End Using
            ' Blue when hovered, pressed or focused, so keyboard focus shows; grey otherwise.
            Dim cBorder As Color = If(Not Me.Enabled, Color.FromArgb(173, 178, 181), _
                If(bHover OrElse m_bPressed OrElse Me.Focused, Color.FromArgb(60, 127, 177), Color.FromArgb(112, 112, 112)))
            Using pen As New Pen(cBorder)
                g.DrawPath(pen, path)
            End Using
        End Using

        TextRenderer.DrawText(g, Me.Text, Me.Font, rc, If(Me.Enabled, Me.ForeColor, SystemColors.GrayText), _
            TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
    End Sub

    ''' <summary>
    ''' Four quarter arcs of diameter 2r, clockwise from the top left, joined by straight edges;
    ''' e.g. an 80 x 26 button gives rc 79 x 25 and 6-pixel arcs at x 0 and 73, y 0 and 19.
    ''' </summary>
    Private Shared Function RoundRect(ByVal rc As Rectangle, ByVal r As Integer) As GraphicsPath
        Dim path As New GraphicsPath()
        Dim d As Integer = r * 2
        path.AddArc(rc.X, rc.Y, d, d, 180, 90)
        path.AddArc(rc.Right - d, rc.Y, d, d, 270, 90)
        path.AddArc(rc.Right - d, rc.Bottom - d, d, d, 0, 90)
        path.AddArc(rc.X, rc.Bottom - d, d, d, 90, 90)
        path.CloseFigure()
        Return path
    End Function
End Class
