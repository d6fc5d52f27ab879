''' <summary>
''' Flat drop-down list that draws its items with its own colours (DrawMode OwnerDrawFixed) and,
''' over the system paint, its border, arrow button and a shadow on its parent.
''' </summary>
Public Class MyComboBox
    Inherits ComboBox

    ''' <summary>
    ''' Fill of the arrow button. A colour with alpha 0 makes PaintFrame fill the button with
    ''' CurrentBackColor instead, so the button blends into the box.
    ''' </summary>
    Private _arrowButtonColor As Color = SystemColors.Control
    ''' <summary>
    ''' Colour of the arrow triangle. Alpha 0 skips the arrow altogether, and a disabled box draws
    ''' it in GrayText instead.
    ''' </summary>
    Private _arrowColor As Color = Color.Black
    ''' <summary>
    ''' Back colour while the box has focus. CurrentBackColor checks it before the hover colour, so
    ''' a focused box under the mouse shows this one.
    ''' </summary>
    Private _backColorFocused As Color = SystemColors.Window
    Private _backColorOver As Color = SystemColors.Window
    Private _borderColor As Color = Color.DarkGray
    ''' <summary>
    ''' Border width in pixels, kept at 0 or above by the setter. At 0 PaintFrame still covers the
    ''' system edge but draws no border line.
    ''' </summary>
    Private _borderSize As Integer = 1
    ''' <summary>
    ''' The four DropDown_ colours feed OnDrawItem for list rows only. Their setters do not call
    ''' Invalidate, so a change shows the next time the rows are drawn.
    ''' </summary>
    Private _dropDownBackColor As Color = SystemColors.Window
    Private _dropDownBackSelected As Color = SystemColors.Highlight
    Private _dropDownBorderColor As Color = Color.DarkGray
    Private _dropDownForeColor As Color = SystemColors.WindowText
    Private _dropDownForeSelected As Color = SystemColors.HighlightText
    ''' <summary>
    ''' Transparent by default, which Parent_Paint treats as no shadow because it tests only the
    ''' alpha.
    ''' </summary>
    Private _shadowColor As Color = Color.Transparent
    ''' <summary>
    ''' OnDrawItem moves the text rectangle right by this many pixels and narrows it by the same
    ''' amount.
    ''' </summary>
    Private _textPosition As Integer = 1
    ''' <summary>
    ''' True between OnMouseEnter and OnMouseLeave; read by CurrentBackColor.
    ''' </summary>
    Private _over As Boolean
    ''' <summary>
    ''' The parent whose Paint event Parent_Paint is attached to. It is kept so that OnParentChanged
    ''' can detach from it when the box moves to another parent.
    ''' </summary>
    Private _shadowParent As Control

    Public Sub New()
        ' OwnerDrawFixed sends every list row and the closed box's own area through OnDrawItem.
        ' DropDownList makes the closed box show the selected item through that same call, with
        ' ComboBoxEdit set, rather than through an editable text field.
        DrawMode = DrawMode.OwnerDrawFixed
        DropDownStyle = ComboBoxStyle.DropDownList
        FlatStyle = FlatStyle.Flat
    End Sub

#Region "Properties"

    Public Property ArrowButtonColor() As Color
        Get
            Return _arrowButtonColor
        End Get
        Set(ByVal value As Color)
            ' Each look setter calls Invalidate. The next WM_PAINT then passes through WndProc,
            ' and the frame is repainted with the new value.
            _arrowButtonColor = value : Invalidate()
        End Set
    End Property

    Public Property ArrowColor() As Color
        Get
            Return _arrowColor
        End Get
        Set(ByVal value As Color)
            _arrowColor = value : Invalidate()
        End Set
    End Property

    Public Property BackColor_Focused() As Color
        Get
            Return _backColorFocused
        End Get
        Set(ByVal value As Color)
            _backColorFocused = value : Invalidate()
        End Set
    End Property

    Public Property BackColor_Over() As Color
        Get
            Return _backColorOver
        End Get
        Set(ByVal value As Color)
            _backColorOver = value : Invalidate()
        End Set
    End Property

    Public Property BorderColor() As Color
        Get
            Return _borderColor
        End Get
        Set(ByVal value As Color)
            _borderColor = value : Invalidate()
        End Set
    End Property

    Public Property BorderSize() As Integer
        Get
            Return _borderSize
        End Get
        Set(ByVal value As Integer)
            ' Math.Max keeps the width at 0 or more, so -3 becomes 0, which PaintFrame takes as no
            ' border.
            _borderSize = Math.Max(0, value) : Invalidate()
        End Set
    End Property

    Public Property DropDown_BackColor() As Color
        Get
            Return _dropDownBackColor
        End Get
        Set(ByVal value As Color)
            _dropDownBackColor = value
        End Set
    End Property

    Public Property DropDown_BackSelected() As Color
        Get
            Return _dropDownBackSelected
        End Get
        Set(ByVal value As Color)
            _dropDownBackSelected = value
        End Set
    End Property

    ''' <summary>Kept for the list's frame; the list window here draws its own frame.</summary>
    Public Property DropDown_BorderColor() As Color
        Get
            Return _dropDownBorderColor
        End Get
        Set(ByVal value As Color)
            _dropDownBorderColor = value
        End Set
    End Property

    Public Property DropDown_ForeColor() As Color
        Get
            Return _dropDownForeColor
        End Get
        Set(ByVal value As Color)
            _dropDownForeColor = value
        End Set
    End Property

    Public Property DropDown_ForeSelected() As Color
        Get
            Return _dropDownForeSelected
        End Get
        Set(ByVal value As Color)
            _dropDownForeSelected = value
        End Set
    End Property

    ''' <summary>Shadow drawn on the parent below and right of the box; Transparent draws none.</summary>
    Public Property ShadowColor() As Color
        Get
            Return _shadowColor
        End Get
        Set(ByVal value As Color)
            _shadowColor = value
            ' The shadow is drawn by the parent, so the parent's strip around the box is
            ' invalidated rather than the box itself. With no parent, the colour is only stored
            ' until OnParentChanged attaches to one.
            If Parent IsNot Nothing Then Parent.Invalidate(ShadowBounds())
        End Set
    End Property

    ''' <summary>Left indent of the item text, in pixels.</summary>
    Public Property TextPosition() As Integer
        Get
            Return _textPosition
        End Get
        Set(ByVal value As Integer)
            _textPosition = value : Invalidate()
        End Set
    End Property

#End Region

    ''' <summary>The colour the closed box shows: focused, under the mouse, or plain.</summary>
    Friend Function CurrentBackColor() As Color
        ' Focus is tested first, so it wins over hover. When neither applies, the ordinary
        ' BackColor is used.
        If Focused Then Return _backColorFocused
        If _over Then Return _backColorOver
        Return BackColor
    End Function

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        ' Index -1 comes when nothing is selected, for example when the closed box of an empty
        ' list is drawn. Only the background is painted, so Items is never read with an
        ' out-of-range index.
        If e.Index < 0 OrElse e.Index >= Items.Count Then
            Using b As New SolidBrush(CurrentBackColor())
                e.Graphics.FillRectangle(b, e.Bounds)
            End Using
            Exit Sub
        End If
        Dim back, fore As Color
        ' ComboBoxEdit marks the closed box's own area, which takes the box's colours. Any other
        ' row belongs to the open list and uses the DropDown_ colours, selected or plain.
        If (e.State And DrawItemState.ComboBoxEdit) = DrawItemState.ComboBoxEdit Then
            back = CurrentBackColor() : fore = ForeColor
        ElseIf (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            back = _dropDownBackSelected : fore = _dropDownForeSelected
        Else
            back = _dropDownBackColor : fore = _dropDownForeColor
        End If
        ' Disabling greys only the text; the background keeps the colour picked above.
        If Not Enabled Then fore = SystemColors.GrayText
        Using b As New SolidBrush(back)
            e.Graphics.FillRectangle(b, e.Bounds)
        End Using
        ' With TextPosition 1 and a row 100 pixels wide at X 0, the text goes into a rectangle
        ' starting at X 1 and 99 pixels wide.
        Dim r As New Rectangle(e.Bounds.X + _textPosition, e.Bounds.Y, e.Bounds.Width - _textPosition, e.Bounds.Height)
        ' GetItemText follows DisplayMember, so bound objects show their display text. NoPrefix
        ' keeps an & literal, and EndEllipsis shortens text that does not fit.
        TextRenderer.DrawText(e.Graphics, GetItemText(Items(e.Index)), Font, r, fore, _
                              TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis)
        ' The base call raises the DrawItem event after this drawing, so handlers can draw over
        ' it.
        MyBase.OnDrawItem(e)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' The system paints first. &HF is WM_PAINT, so after each one the frame is drawn over the
        ' finished system drawing through a fresh Graphics.
        MyBase.WndProc(m)
        If m.Msg = &HF Then
            Using g As Graphics = CreateGraphics()
                PaintFrame(g)
            End Using
        End If
    End Sub

    ''' <summary>Border of BorderSize, the arrow button and its arrow, over what the system drew.</summary>
    Private Sub PaintFrame(ByVal g As Graphics)
        Dim w As Integer = Width, h As Integer = Height
        ' The button is as wide as a vertical scroll bar and sits inside the border. With Width
        ' 120, BorderSize 1 and a 17-pixel scroll bar, it spans X 102 to 118 and runs from Y 1
        ' down for Height - 2 pixels.
        Dim btnW As Integer = SystemInformation.VerticalScrollBarWidth
        Dim btn As New Rectangle(w - btnW - _borderSize, _borderSize, btnW, h - 2 * _borderSize)
        Using b As New SolidBrush(If(_arrowButtonColor.A = 0, CurrentBackColor(), _arrowButtonColor))
            g.FillRectangle(b, btn)
        End Using
        If _arrowColor.A > 0 Then
            ' The arrow is a downward triangle 8 pixels wide and 4 tall, centred in the button.
            ' With the button at X 102 and 17 wide, cx is 110, so the top corners fall at X 106
            ' and 114.
            Dim cx As Integer = btn.X + btn.Width \ 2, cy As Integer = btn.Y + btn.Height \ 2
            Using b As New SolidBrush(If(Enabled, _arrowColor, SystemColors.GrayText))
                g.FillPolygon(b, New Point() {New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 2)})
            End Using
        End If
        ' The system's own 3-D edge is covered with the back colour, then the border drawn.
        Using p As New Pen(CurrentBackColor(), 2)
            g.DrawRectangle(p, 1, 1, w - 2, h - 2)
        End Using
        If _borderSize > 0 Then
            Using p As New Pen(_borderColor, _borderSize)
                ' Inset keeps the whole pen width inside the rectangle. A BorderSize of 3 then
                ' draws 3 pixels inward from the control's edge, instead of putting half of the
                ' width outside it.
                p.Alignment = Drawing2D.PenAlignment.Inset
                g.DrawRectangle(p, 0, 0, w - 1, h - 1)
            End Using
        End If
    End Sub

    Private Function ShadowBounds() As Rectangle
        ' Parent coordinates starting 1 pixel right of and below the box and 1 pixel larger. The
        ' rectangle reaches column Right and row Bottom, so it covers both lines Parent_Paint
        ' draws.
        Return New Rectangle(Left + 1, Top + 1, Width + 1, Height + 1)
    End Function

    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        ' The handler is removed from the old parent before it is added to the new one. A former
        ' parent then stops drawing this box's shadow, and no parent ever holds the handler twice.
        If _shadowParent IsNot Nothing Then RemoveHandler _shadowParent.Paint, AddressOf Parent_Paint
        _shadowParent = Parent
        If _shadowParent IsNot Nothing Then AddHandler _shadowParent.Paint, AddressOf Parent_Paint
        MyBase.OnParentChanged(e)
    End Sub

    Private Sub Parent_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        ' An invisible box, or a shadow colour with alpha 0, draws nothing.
        If _shadowColor.A = 0 OrElse Not Visible Then Exit Sub
        Using p As New Pen(_shadowColor)
            ' Right and Bottom lie one pixel past the box, so the lines run just outside its lower
            ' and right edges. Each line starts 1 pixel in from the near corner, which gives an
            ' offset look.
            e.Graphics.DrawLine(p, Left + 1, Bottom, Right, Bottom)
            e.Graphics.DrawLine(p, Right, Top + 1, Right, Bottom)
        End Using
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)
        ' Invalidate repaints the closed box through OnDrawItem and the frame through WndProc in
        ' the hover colour.
        _over = True : Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        _over = False : Invalidate()
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        ' Focus changes what CurrentBackColor returns, so the box is repainted both when it gains
        ' focus and when it loses it.
        Invalidate()
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        Invalidate()
    End Sub

End Class
