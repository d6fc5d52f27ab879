''' <summary>
''' ListView in Details view whose column headers are drawn with a vertical gradient, a font of
''' their own and shadowed text; rows draw as usual.
''' </summary>
Public Class MyListView
    Inherits ListView

    Private _header_BackColor1 As Color = Color.White
    Private _header_BackColor2 As Color = SystemColors.Control
    Private _header_ForeColor As Color = SystemColors.ControlText
    Private _header_ShadowColor As Color = Color.Transparent
    ''' <summary>
    ''' Nothing until set, and Header_Font then falls back to the list's Font.
    ''' </summary>
    Private _header_Font As Font

    Public Sub New()
        ' OwnerDraw routes headers, items and subitems through the three draw overrides below.
        ' Only the headers get custom drawing.
        OwnerDraw = True
    End Sub

    Public Property Header_BackColor1() As Color
        Get
            Return _header_BackColor1
        End Get
        Set(ByVal value As Color)
            _header_BackColor1 = value : Invalidate()
        End Set
    End Property

    Public Property Header_BackColor2() As Color
        Get
            Return _header_BackColor2
        End Get
        Set(ByVal value As Color)
            _header_BackColor2 = value : Invalidate()
        End Set
    End Property

    Public Property Header_ForeColor() As Color
        Get
            Return _header_ForeColor
        End Get
        Set(ByVal value As Color)
            _header_ForeColor = value : Invalidate()
        End Set
    End Property

    Public Property Header_ShadowColor() As Color
        Get
            Return _header_ShadowColor
        End Get
        Set(ByVal value As Color)
            _header_ShadowColor = value : Invalidate()
        End Set
    End Property

    ''' <summary>Font of the column headers; Nothing uses the list's Font.</summary>
    Public Property Header_Font() As Font
        Get
            Return If(_header_Font, Font)
        End Get
        Set(ByVal value As Font)
            _header_Font = value : Invalidate()
        End Set
    End Property

    ''' <summary>Paints through an off-screen buffer, so the frequent refreshes do not flicker.</summary>
    Public Sub SetExtStyle_DoubleBuffering()
        ' DoubleBuffered is a protected member of Control, so this public method is how code
        ' outside the class turns it on.
        If Not DoubleBuffered Then DoubleBuffered = True
    End Sub

    Protected Overrides Sub OnDrawColumnHeader(ByVal e As DrawListViewColumnHeaderEventArgs)
        Dim r As Rectangle = e.Bounds
        ' LinearGradientBrush throws on an empty rectangle. A header with no width or height, such
        ' as a column dragged to width 0, therefore gets no fill.
        If r.Width > 0 AndAlso r.Height > 0 Then
            Using b As New Drawing2D.LinearGradientBrush(r, _header_BackColor1, _header_BackColor2, Drawing2D.LinearGradientMode.Vertical)
                e.Graphics.FillRectangle(b, r)
            End Using
        End If
        Using p As New Pen(_header_BackColor2)
            ' A one-pixel line in the second gradient colour along the header's last column
            ' separates it from the next header.
            e.Graphics.DrawLine(p, r.Right - 1, r.Top, r.Right - 1, r.Bottom)
        End Using
        Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
        ' Left alignment needs no flag, because TextFormatFlags default to left.
        Select Case e.Header.TextAlign
            Case HorizontalAlignment.Center : flags = flags Or TextFormatFlags.HorizontalCenter
            Case HorizontalAlignment.Right : flags = flags Or TextFormatFlags.Right
        End Select
        ' The text is inset 3 pixels on each side, so a header 80 wide at X 0 gets a text area
        ' from X 3 that is 74 wide.
        Dim textRect As New Rectangle(r.X + 3, r.Y, r.Width - 6, r.Height)
        If _header_ShadowColor.A > 0 Then
            ' The shadow copy is drawn first, 1 pixel down and right, so that the main text drawn
            ' next lies on top of it.
            TextRenderer.DrawText(e.Graphics, e.Header.Text, Header_Font, New Rectangle(textRect.X + 1, textRect.Y + 1, textRect.Width, textRect.Height), _header_ShadowColor, flags)
        End If
        TextRenderer.DrawText(e.Graphics, e.Header.Text, Header_Font, textRect, _header_ForeColor, flags)
        ' The base call raises the DrawColumnHeader event. DrawDefault stays False, so the system
        ' does not paint over this header.
        MyBase.OnDrawColumnHeader(e)
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As DrawListViewItemEventArgs)
        ' DrawDefault hands rows and subitems back to the system's normal drawing even though
        ' OwnerDraw is on.
        e.DrawDefault = True
        MyBase.OnDrawItem(e)
    End Sub

    Protected Overrides Sub OnDrawSubItem(ByVal e As DrawListViewSubItemEventArgs)
        e.DrawDefault = True
        MyBase.OnDrawSubItem(e)
    End Sub

End Class
