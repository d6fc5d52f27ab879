''' <summary>
''' Numeric text box: the value stays within MinValue..MaxValue, is rounded to RoundingStep and shown
''' with Decimals places; the arrow keys step it by ArrowsIncrement and the mouse wheel by Increment.
''' A rectangle and a shadow around it are drawn on the parent.
''' </summary>
Public Class MyTextBox
    Inherits TextBox

    ''' <summary>
    ''' Step for the Up and Down keys. Increment below is the step for each mouse-wheel event,
    ''' whatever its Delta.
    ''' </summary>
    Private _arrowsIncrement As Double = 1
    Private _increment As Double = 1
    ''' <summary>
    ''' MinValue and MaxValue only take effect inside Limited. Changing them does not re-limit the
    ''' current value until it is next assigned.
    ''' </summary>
    Private _minValue As Double = 0
    Private _maxValue As Double = 100
    ''' <summary>
    ''' Typed text can set this without rounding or limits. Limited applies them on the next
    ''' assignment to NumericValue.
    ''' </summary>
    Private _numericValue As Double
    Private _decimals As Integer
    Private _roundingStep As Double
    Private _backColorOver As Color = SystemColors.Window
    Private _rectangleColor As Color = Color.DarkGray
    Private _rectangleStyle As ButtonBorderStyle = ButtonBorderStyle.Solid
    Private _shadowColor As Color = Color.Transparent
    Private _normalBack As Color = SystemColors.Window
    Private _over As Boolean
    Private _frameParent As Control
    ''' <summary>
    ''' True while ShowValue writes Text, so OnTextChanged does not parse the control's own
    ''' formatting back into the value.
    ''' </summary>
    Private _showing As Boolean

#Region "Properties"

    Public Property ArrowsIncrement() As Double
        Get
            Return _arrowsIncrement
        End Get
        Set(ByVal value As Double)
            _arrowsIncrement = value
        End Set
    End Property

    Public Property Increment() As Double
        Get
            Return _increment
        End Get
        Set(ByVal value As Double)
            _increment = value
        End Set
    End Property

    Public Property MinValue() As Double
        Get
            Return _minValue
        End Get
        Set(ByVal value As Double)
            _minValue = value
        End Set
    End Property

    Public Property MaxValue() As Double
        Get
            Return _maxValue
        End Get
        Set(ByVal value As Double)
            _maxValue = value
        End Set
    End Property

    Public Property Decimals() As Integer
        Get
            Return _decimals
        End Get
        Set(ByVal value As Integer)
            _decimals = Math.Max(0, value)
            ' ShowValue rewrites the current value with the new number of places without rounding
            ' the stored value. Rounding waits until the value is next assigned.
            ShowValue()
        End Set
    End Property

    ''' <summary>When above 0, the value is rounded to a multiple of this step.</summary>
    Public Property RoundingStep() As Double
        Get
            Return _roundingStep
        End Get
        Set(ByVal value As Double)
            _roundingStep = value
        End Set
    End Property

    ''' <summary>The value, limited to MinValue..MaxValue and rounded; setting it rewrites the text.</summary>
    Public Property NumericValue() As Double
        Get
            Return _numericValue
        End Get
        Set(ByVal value As Double)
            _numericValue = Limited(value)
            ShowValue()
        End Set
    End Property

    Public Property NumericValueInteger() As Integer
        Get
            ' CInt of Math.Round uses banker's rounding, so 2.5 gives 2 and 3.5 gives 4.
            Return CInt(Math.Round(_numericValue))
        End Get
        Set(ByVal value As Integer)
            ' Goes through NumericValue, so the integer is limited and shown like any other value.
            NumericValue = value
        End Set
    End Property

    Public Property BackColor_Over() As Color
        Get
            Return _backColorOver
        End Get
        Set(ByVal value As Color)
            ' No repaint is needed, since this colour is applied only when the mouse next enters.
            _backColorOver = value
        End Set
    End Property

    Public Property RectangleColor() As Color
        Get
            Return _rectangleColor
        End Get
        Set(ByVal value As Color)
            ' The rectangle and the shadow are painted by the parent, so the parent's area around
            ' the box is invalidated.
            _rectangleColor = value : InvalidateFrame()
        End Set
    End Property

    Public Property RectangleStyle() As ButtonBorderStyle
        Get
            Return _rectangleStyle
        End Get
        Set(ByVal value As ButtonBorderStyle)
            _rectangleStyle = value : InvalidateFrame()
        End Set
    End Property

    Public Property ShadowColor() As Color
        Get
            Return _shadowColor
        End Get
        Set(ByVal value As Color)
            _shadowColor = value : InvalidateFrame()
        End Set
    End Property

#End Region

#Region "Value"

    Private Function Limited(ByVal value As Double) As Double
        ' Step first, then places, then limits. With RoundingStep 0.25, Decimals 1 and a range of
        ' 0 to 100, 3.37 becomes 3.25 and then 3.2, while 120 becomes 100.
        If _roundingStep > 0 Then value = Math.Round(value / _roundingStep) * _roundingStep
        ' Math.Round accepts at most 15 places, hence the Min.
        value = Math.Round(value, Math.Min(_decimals, 15))
        ' Limits are applied last, so MinValue and MaxValue hold even when they are not multiples
        ' of the step.
        If value > _maxValue Then value = _maxValue
        If value < _minValue Then value = _minValue
        Return value
    End Function

    Private Sub ShowValue()
        _showing = True
        ' "F" with Decimals gives fixed places, so 3.2 with Decimals 2 shows as 3.20. It uses the
        ' current culture's decimal separator, as TryParse below does.
        Text = _numericValue.ToString("F" & _decimals.ToString())
        _showing = False
    End Sub

    ''' <summary>Typed text that reads as a number becomes the value (limited when focus leaves).</summary>
    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        If Not _showing Then
            Dim v As Double
            ' Text that does not parse, such as an empty box or a lone minus sign, leaves the last
            ' value in place.
            If Double.TryParse(Text, v) Then _numericValue = v
        End If
        MyBase.OnTextChanged(e)
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        ' Reassigning the value rounds and limits whatever was typed, then rewrites the text in
        ' its formatted form.
        NumericValue = _numericValue
        MyBase.OnLostFocus(e)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                ' Up and Down step from the stored value, which may be unlimited typed input, and
                ' Limited then clamps the result. At 100 with MaxValue 100, Up stays at 100.
                NumericValue = _numericValue + _arrowsIncrement : e.Handled = True
            Case Keys.Down
                NumericValue = _numericValue - _arrowsIncrement : e.Handled = True
            Case Keys.Enter
                ' Enter commits typed text the same way that leaving the box does.
                NumericValue = _numericValue : e.Handled = True
        End Select
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        ' Only the direction of the wheel counts. Any positive Delta adds one Increment, and any
        ' negative Delta subtracts one.
        NumericValue = _numericValue + Math.Sign(e.Delta) * _increment
        MyBase.OnMouseWheel(e)
    End Sub

#End Region

#Region "Look"

    Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
        ' While the mouse is over the box, BackColor holds the hover colour. Only changes made
        ' outside hover are stored as the colour to restore.
        If Not _over Then _normalBack = BackColor
        MyBase.OnBackColorChanged(e)
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        ' _over is set before BackColor, so OnBackColorChanged does not store the hover colour as
        ' the normal one.
        _over = True
        BackColor = _backColorOver
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        ' The normal colour is restored while _over is still True, so OnBackColorChanged leaves
        ' _normalBack unchanged.
        BackColor = _normalBack
        _over = False
        MyBase.OnMouseLeave(e)
    End Sub

    Private Function FrameBounds() As Rectangle
        ' Covers the border drawn 2 pixels outside the box and the shadow lines drawn at Right + 2
        ' and Bottom + 2. The width runs from Left - 2 through Right + 2.
        Return New Rectangle(Left - 2, Top - 2, Width + 5, Height + 5)
    End Function

    Private Sub InvalidateFrame()
        If Parent IsNot Nothing Then Parent.Invalidate(FrameBounds())
    End Sub

    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        ' The old parent is detached before the new one is attached, so no parent draws the frame
        ' of a box it no longer holds, and none holds the handler twice.
        If _frameParent IsNot Nothing Then RemoveHandler _frameParent.Paint, AddressOf Parent_Paint
        _frameParent = Parent
        If _frameParent IsNot Nothing Then AddHandler _frameParent.Paint, AddressOf Parent_Paint
        MyBase.OnParentChanged(e)
    End Sub

    Protected Overrides Sub OnLocationChanged(ByVal e As EventArgs)
        MyBase.OnLocationChanged(e)
        ' The whole parent is invalidated, because the frame has to be erased at its old position
        ' and drawn at the new one.
        If _frameParent IsNot Nothing Then _frameParent.Invalidate()
    End Sub

    Private Sub Parent_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        If Not Visible Then Exit Sub
        If _shadowColor.A > 0 Then
            Using p As New Pen(_shadowColor)
                ' The shadow lines lie one pixel beyond the border's outer column and row at Right
                ' + 1 and Bottom + 1.
                e.Graphics.DrawLine(p, Left, Bottom + 2, Right + 2, Bottom + 2)
                e.Graphics.DrawLine(p, Right + 2, Top, Right + 2, Bottom + 2)
            End Using
        End If
        If _rectangleColor.A > 0 Then
            ' The rectangle is 2 pixels out on every side of the box. This leaves a 1-pixel gap
            ' between the box and a solid border; a disabled box draws the border in GrayText.
            ControlPaint.DrawBorder(e.Graphics, New Rectangle(Left - 2, Top - 2, Width + 4, Height + 4), _
                                    If(Enabled, _rectangleColor, SystemColors.GrayText), _rectangleStyle)
        End If
    End Sub

#End Region

End Class
