Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Owner-drawn button: a rounded rectangle, ellipse or triangle filled solid, with a linear blend or
''' with a blend from a centre point, inside the control less its Padding. A click counts only inside
''' the drawn shape (ClickButtonArea); while held, AutoRepeatClick repeats; with CheckButton it toggles.
''' </summary>
Public Class MyButton
    Inherits Control

    ''' <summary>
    ''' Selects how MakeFillBrush paints the shape. Solid uses ColorFillSolid. Blend is a linear
    ''' gradient in the FillTypeLinear direction. BlendFromCenterPt is a path gradient over the
    ''' shape outline, placed by FocalPoints. Both blend kinds fall back to the solid colour when
    ''' the chosen cBlendItems is Nothing or not usable.
    ''' </summary>
    Public Enum eFillType
        Solid
        Blend
        BlendFromCenterPt
    End Enum

    ''' <summary>
    ''' ShapePath handles RoundedRect in its Case Else branch, so any value not listed here also
    ''' draws the rounded rectangle. Each triangle is named for the side its apex points to, and the
    ''' apex sits at the middle of that side of ShapeRectangle.
    ''' </summary>
    Public Enum eShape
        RoundedRect
        Ellipse
        TriangleUp
        TriangleRight
        TriangleDown
        TriangleLeft
    End Enum

    ''' <summary>Corner radii of the rounded rectangle; All is -1 while the four differ.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class CornersProperty
        ''' <summary>
        ''' Every setter below invalidates this control, so changing a single corner through the
        ''' property grid repaints the button at once.
        ''' </summary>
        Private ReadOnly _owner As Control
        Private _ll, _lr, _ul, _ur As Short

        ''' <summary>
        ''' All four radii start out equal, so All reads back the constructor's radius, which
        ''' MyButton passes as 6.
        ''' </summary>
        Friend Sub New(ByVal owner As Control, ByVal radius As Short)
            _owner = owner
            _ll = radius : _lr = radius : _ul = radius : _ur = radius
        End Sub

        Public Property All() As Short
            Get
                ' All is defined only while the four corners agree; with mixed radii it reports -1
                ' rather than choosing one of them.
                If _ll = _lr AndAlso _ll = _ul AndAlso _ll = _ur Then Return _ll
                Return -1
            End Get
            Set(ByVal value As Short)
                ' A negative value is ignored. When the property grid writes back the -1 that the
                ' getter shows for mixed corners, the individual radii are therefore left as they
                ' were.
                If value < 0 Then Exit Property
                _ll = value : _lr = value : _ul = value : _ur = value
                _owner.Invalidate()
            End Set
        End Property

        Public Property LowerLeft() As Short
            Get
                Return _ll
            End Get
            Set(ByVal value As Short)
                _ll = value : _owner.Invalidate()
            End Set
        End Property

        Public Property LowerRight() As Short
            Get
                Return _lr
            End Get
            Set(ByVal value As Short)
                _lr = value : _owner.Invalidate()
            End Set
        End Property

        Public Property UpperLeft() As Short
            Get
                Return _ul
            End Get
            Set(ByVal value As Short)
                _ul = value : _owner.Invalidate()
            End Set
        End Property

        Public Property UpperRight() As Short
            Get
                Return _ur
            End Get
            Set(ByVal value As Short)
                _ur = value : _owner.Invalidate()
            End Set
        End Property
    End Class

    ''' <summary>Centre and focus of the centre-point blend, as fractions (0..1) of the shape.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class cFocalPoints
        Private ReadOnly _owner As Control
        ''' <summary>
        ''' The centre defaults to the middle of the shape (0.5, 0.5) and the focus scales default
        ''' to 0. MakeFillBrush reads these as fractions of ShapeRectangle and as
        ''' PathGradientBrush.FocusScales.
        ''' </summary>
        Private _cx As Single = 0.5!, _cy As Single = 0.5!, _fx, _fy As Single

        Friend Sub New(ByVal owner As Control)
            _owner = owner
        End Sub

        Public Property CenterPtX() As Single
            Get
                Return _cx
            End Get
            Set(ByVal value As Single)
                _cx = value : _owner.Invalidate()
            End Set
        End Property

        Public Property CenterPtY() As Single
            Get
                Return _cy
            End Get
            Set(ByVal value As Single)
                _cy = value : _owner.Invalidate()
            End Set
        End Property

        Public Property FocusPtX() As Single
            Get
                Return _fx
            End Get
            Set(ByVal value As Single)
                _fx = value : _owner.Invalidate()
            End Set
        End Property

        Public Property FocusPtY() As Single
            Get
                Return _fy
            End Get
            Set(ByVal value As Single)
                _fy = value : _owner.Invalidate()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' ClickButtonArea is raised on a left-button release inside the shape, and only when no
    ''' auto-repeat fired during that press. Clicks on the control outside the shape do not raise
    ''' it.
    ''' </summary>
    Public Event ClickButtonArea(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised from RepeatTimer while the left button stays down inside the shape. OnMouseDown
    ''' starts the timer only when this event has at least one handler.
    ''' </summary>
    Public Event AutoRepeatClick(ByVal sender As Object, ByVal e As EventArgs)
    Public Event CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private _borderColor As Color = Color.Black
    Private _borderShow As Boolean = True
    ''' <summary>
    ''' These trackers are exposed through CenterPtTracker and FocusPtTracker. This class only
    ''' stores them and never reads them while painting.
    ''' </summary>
    Private _centerPtTracker As New DesignerRectTracker
    Private _focusPtTracker As New DesignerRectTracker
    Private _colorFillBlend As New cBlendItems
    Private _colorFillBlendChecked As New cBlendItems
    Private _colorFillSolid As Color = SystemColors.Control
    Private _colorFillSolidChecked As Color = SystemColors.Control
    ''' <summary>
    ''' Corners and both focal-point objects hold a reference to this control, so their setters can
    ''' call Invalidate on it. They are ReadOnly and serialized by content, so the designer writes
    ''' their sub-properties rather than replacing the objects.
    ''' </summary>
    Private ReadOnly _corners As New CornersProperty(Me, 6)
    Private ReadOnly _focalPoints As New cFocalPoints(Me)
    Private ReadOnly _focalPointsChecked As New cFocalPoints(Me)
    Private _fillType As eFillType = eFillType.Blend
    Private _fillTypeChecked As eFillType = eFillType.Blend
    Private _fillTypeLinear As LinearGradientMode = LinearGradientMode.Vertical
    Private _image As Image
    Private _imageAlign As ContentAlignment = ContentAlignment.MiddleCenter
    Private _imageIndex As Integer = -1
    Private _imageList As ImageList
    Private _imageSize As New Size(16, 16)
    Private _sideImage As Image
    Private _sideImageAlign As ContentAlignment = ContentAlignment.MiddleLeft
    Private _sideImageSize As New Size(48, 48)
    Private _shape As eShape = eShape.RoundedRect
    Private _textAlign As ContentAlignment = ContentAlignment.MiddleCenter
    Private _textImageRelation As TextImageRelation = TextImageRelation.Overlay
    Private _textMargin As New Padding(0)
    Private _textShadow As Color = Color.Gray
    Private _textShadowShow As Boolean
    Private _checkButton As Boolean
    Private _checked As Boolean
    Private _dimFactorOver As Integer = 30

    ''' <summary>
    ''' Mouse state shared by the handlers below. _over is set between enter and leave. _pressed is
    ''' set from a valid left press until release or disable. _repeated is set once an auto-repeat
    ''' has fired during the current press. _mouse holds the last pointer position, which the timer
    ''' tests against the shape.
    ''' </summary>
    Private _over As Boolean
    Private _pressed As Boolean
    Private _repeated As Boolean
    Private _mouse As Point
    ''' <summary>
    ''' The interval starts at 400 ms for the first repeat. The Tick handler then switches it to 100
    ''' ms, and OnMouseDown resets it to 400 ms on each new press.
    ''' </summary>
    Private WithEvents RepeatTimer As New Timer With {.Interval = 400}

    Public Sub New()
        ' With user painting, all painting done in WM_PAINT and double buffering, OnPaint draws
        ' the whole control without flicker. ResizeRedraw repaints the shape whenever the size
        ' changes. Transparent back colour support lets the corners outside a rounded or
        ' elliptical shape show through.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer _
                 Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        ' The default blend runs white to Control to ControlDark, with stops at 0, 0.5 and 1. The
        ' checked blend reverses these colours, so a checked button looks sunken. Each iColor
        ' entry is paired with the iPoint entry at the same index.
        _colorFillBlend.iColor = New Color() {Color.White, SystemColors.Control, SystemColors.ControlDark}
        _colorFillBlend.iPoint = New Single() {0.0!, 0.5!, 1.0!}
        _colorFillBlendChecked.iColor = New Color() {SystemColors.ControlDark, SystemColors.Control, Color.White}
        _colorFillBlendChecked.iPoint = New Single() {0.0!, 0.5!, 1.0!}
        ' The default size is 100 x 30. With zero Padding this gives a ShapeRectangle of 99 x 29.
        Size = New Size(100, 30)
    End Sub

#Region "Properties"

    Public Property BorderColor() As Color
        Get
            Return _borderColor
        End Get
        Set(ByVal value As Color)
            _borderColor = value : Invalidate()
        End Set
    End Property

    <DefaultValue(True)> _
    Public Property BorderShow() As Boolean
        Get
            Return _borderShow
        End Get
        Set(ByVal value As Boolean)
            _borderShow = value : Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Set and returned as is. The paint code never uses it, and assigning it does not repaint.
    ''' </summary>
    Public Property CenterPtTracker() As DesignerRectTracker
        Get
            Return _centerPtTracker
        End Get
        Set(ByVal value As DesignerRectTracker)
            _centerPtTracker = value
        End Set
    End Property

    Public Property FocusPtTracker() As DesignerRectTracker
        Get
            Return _focusPtTracker
        End Get
        Set(ByVal value As DesignerRectTracker)
            _focusPtTracker = value
        End Set
    End Property

    Public Property ColorFillBlend() As cBlendItems
        Get
            Return _colorFillBlend
        End Get
        Set(ByVal value As cBlendItems)
            ' The whole cBlendItems object is replaced and the control repainted. Changing entries
            ' inside the existing object goes through cBlendItems itself, and nothing here calls
            ' Invalidate for that.
            _colorFillBlend = value : Invalidate()
        End Set
    End Property

    Public Property ColorFillBlendChecked() As cBlendItems
        Get
            Return _colorFillBlendChecked
        End Get
        Set(ByVal value As cBlendItems)
            _colorFillBlendChecked = value : Invalidate()
        End Set
    End Property

    Public Property ColorFillSolid() As Color
        Get
            Return _colorFillSolid
        End Get
        Set(ByVal value As Color)
            _colorFillSolid = value : Invalidate()
        End Set
    End Property

    Public Property ColorFillSolidChecked() As Color
        Get
            Return _colorFillSolidChecked
        End Get
        Set(ByVal value As Color)
            _colorFillSolidChecked = value : Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Read-only, so callers change the radii through the returned object, whose setters repaint
    ''' the owner.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Corners() As CornersProperty
        Get
            Return _corners
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property FocalPoints() As cFocalPoints
        Get
            Return _focalPoints
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property FocalPointsChecked() As cFocalPoints
        Get
            Return _focalPointsChecked
        End Get
    End Property

    Public Property FillType() As eFillType
        Get
            Return _fillType
        End Get
        Set(ByVal value As eFillType)
            _fillType = value : Invalidate()
        End Set
    End Property

    Public Property FillTypeChecked() As eFillType
        Get
            Return _fillTypeChecked
        End Get
        Set(ByVal value As eFillType)
            _fillTypeChecked = value : Invalidate()
        End Set
    End Property

    Public Property FillTypeLinear() As LinearGradientMode
        Get
            Return _fillTypeLinear
        End Get
        Set(ByVal value As LinearGradientMode)
            _fillTypeLinear = value : Invalidate()
        End Set
    End Property

    Public Property Image() As Image
        Get
            Return _image
        End Get
        Set(ByVal value As Image)
            _image = value : Invalidate()
        End Set
    End Property

    Public Property ImageAlign() As ContentAlignment
        Get
            Return _imageAlign
        End Get
        Set(ByVal value As ContentAlignment)
            _imageAlign = value : Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' ImageIndex takes effect only while Image is Nothing and the index lies in 0 to
    ''' ImageList.Images.Count - 1, as checked in CurrentImage. The default of -1 selects nothing.
    ''' </summary>
    Public Property ImageIndex() As Integer
        Get
            Return _imageIndex
        End Get
        Set(ByVal value As Integer)
            _imageIndex = value : Invalidate()
        End Set
    End Property

    Public Property ImageList() As ImageList
        Get
            Return _imageList
        End Get
        Set(ByVal value As ImageList)
            _imageList = value : Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The image is drawn at this size whatever its own pixel size. It also sets the width or
    ''' height of the image column or row that DrawContent cuts from the text area.
    ''' </summary>
    Public Property ImageSize() As Size
        Get
            Return _imageSize
        End Get
        Set(ByVal value As Size)
            _imageSize = value : Invalidate()
        End Set
    End Property

    Public Property SideImage() As Image
        Get
            Return _sideImage
        End Get
        Set(ByVal value As Image)
            _sideImage = value : Invalidate()
        End Set
    End Property

    Public Property SideImageAlign() As ContentAlignment
        Get
            Return _sideImageAlign
        End Get
        Set(ByVal value As ContentAlignment)
            _sideImageAlign = value : Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' SideImage is placed within the whole client rectangle, so it ignores Padding and TextMargin,
    ''' unlike Image.
    ''' </summary>
    Public Property SideImageSize() As Size
        Get
            Return _sideImageSize
        End Get
        Set(ByVal value As Size)
            _sideImageSize = value : Invalidate()
        End Set
    End Property

    Public Property Shape() As eShape
        Get
            Return _shape
        End Get
        Set(ByVal value As eShape)
            _shape = value : Invalidate()
        End Set
    End Property

    Public Property TextAlign() As ContentAlignment
        Get
            Return _textAlign
        End Get
        Set(ByVal value As ContentAlignment)
            _textAlign = value : Invalidate()
        End Set
    End Property

    Public Property TextImageRelation() As TextImageRelation
        Get
            Return _textImageRelation
        End Get
        Set(ByVal value As TextImageRelation)
            _textImageRelation = value : Invalidate()
        End Set
    End Property

    Public Property TextMargin() As Padding
        Get
            Return _textMargin
        End Get
        Set(ByVal value As Padding)
            _textMargin = value : Invalidate()
        End Set
    End Property

    Public Property TextShadow() As Color
        Get
            Return _textShadow
        End Get
        Set(ByVal value As Color)
            _textShadow = value : Invalidate()
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property TextShadowShow() As Boolean
        Get
            Return _textShadowShow
        End Get
        Set(ByVal value As Boolean)
            _textShadowShow = value : Invalidate()
        End Set
    End Property

    ''' <summary>A check button keeps its Checked state, toggled by each click in its area.</summary>
    <DefaultValue(False)> _
    Public Property CheckButton() As Boolean
        Get
            Return _checkButton
        End Get
        Set(ByVal value As Boolean)
            _checkButton = value : Invalidate()
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property Checked() As Boolean
        Get
            Return _checked
        End Get
        Set(ByVal value As Boolean)
            ' Setting the same value returns early, so CheckedChanged fires only on a real change.
            ' Checked can be set while CheckButton is False, but MakeFillBrush uses the checked
            ' colours only when both are True.
            If value = _checked Then Exit Property
            _checked = value
            Invalidate()
            RaiseEvent CheckedChanged(Me, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>How much the fill colours darken under the mouse (twice as much while pressed).</summary>
    <DefaultValue(30)> _
    Public Property DimFactorOver() As Integer
        Get
            Return _dimFactorOver
        End Get
        Set(ByVal value As Integer)
            ' Paintable reads this value on the next paint: it darkens by it under the mouse and
            ' by twice it while pressed.
            _dimFactorOver = value
        End Set
    End Property

    ''' <summary>
    ''' Text is drawn by DrawContent, so a text change needs a repaint.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        Invalidate()
    End Sub

#End Region

#Region "Shape and click area"

    ''' <summary>The rectangle the shape fills: the client area less Padding, less the border.</summary>
    Friend Function ShapeRectangle() As Rectangle
        ' Both sides are shrunk by one more pixel so that a border drawn on the right and bottom
        ' edges of the path stays inside the client area. For example, a 100 x 30 control with
        ' zero Padding gives 0,0,99,29.
        Dim r As Rectangle = ClientRectangle
        r = New Rectangle(r.X + Padding.Left, r.Y + Padding.Top, _
                          r.Width - Padding.Horizontal - 1, r.Height - Padding.Vertical - 1)
        ' Large Padding can make the size negative. Clamping to 1 keeps ShapePath and the brushes
        ' working on a rectangle of at least one pixel.
        If r.Width < 1 Then r.Width = 1
        If r.Height < 1 Then r.Height = 1
        Return r
    End Function

    ''' <summary>
    ''' The caller owns the returned path and must dispose it. OnPaint and IsInButtonArea both wrap
    ''' it in Using.
    ''' </summary>
    Friend Function ShapePath() As GraphicsPath
        Dim r As Rectangle = ShapeRectangle()
        Dim p As New GraphicsPath
        Select Case _shape
            Case eShape.Ellipse
                p.AddEllipse(r)
            Case eShape.TriangleUp
                ' For r = 0,0,99,29 the up triangle is (0,29), (49,0), (99,29). Integer division
                ' puts the apex at 49 rather than 49.5.
                p.AddPolygon(New Point() {New Point(r.Left, r.Bottom), New Point(r.Left + r.Width \ 2, r.Top), New Point(r.Right, r.Bottom)})
            Case eShape.TriangleRight
                p.AddPolygon(New Point() {New Point(r.Left, r.Top), New Point(r.Right, r.Top + r.Height \ 2), New Point(r.Left, r.Bottom)})
            Case eShape.TriangleDown
                p.AddPolygon(New Point() {New Point(r.Left, r.Top), New Point(r.Right, r.Top), New Point(r.Left + r.Width \ 2, r.Bottom)})
            Case eShape.TriangleLeft
                p.AddPolygon(New Point() {New Point(r.Right, r.Top), New Point(r.Right, r.Bottom), New Point(r.Left, r.Top + r.Height \ 2)})
            Case Else
                ' Each radius is clamped to 0..maxR, so two arcs can never overlap along the short
                ' side. For r = 99 x 29, maxR = 14: the default radius of 6 gives 12 x 12 arcs,
                ' and a radius of 40 is cut to 14.
                Dim maxR As Integer = Math.Min(r.Width, r.Height) \ 2
                Dim ul As Integer = Math.Min(Math.Max(0, CInt(_corners.UpperLeft)), maxR)
                Dim ur As Integer = Math.Min(Math.Max(0, CInt(_corners.UpperRight)), maxR)
                Dim lr As Integer = Math.Min(Math.Max(0, CInt(_corners.LowerRight)), maxR)
                Dim ll As Integer = Math.Min(Math.Max(0, CInt(_corners.LowerLeft)), maxR)
                ' Each corner is an arc of diameter twice its radius, swept clockwise from 180,
                ' 270, 0 and 90 degrees. A zero radius adds a zero-length line at the exact corner
                ' instead, so the path still turns there and CloseFigure joins the four corners
                ' with straight edges.
                If ul > 0 Then p.AddArc(r.Left, r.Top, ul * 2, ul * 2, 180, 90) Else p.AddLine(r.Left, r.Top, r.Left, r.Top)
                If ur > 0 Then p.AddArc(r.Right - ur * 2, r.Top, ur * 2, ur * 2, 270, 90) Else p.AddLine(r.Right, r.Top, r.Right, r.Top)
                If lr > 0 Then p.AddArc(r.Right - lr * 2, r.Bottom - lr * 2, lr * 2, lr * 2, 0, 90) Else p.AddLine(r.Right, r.Bottom, r.Right, r.Bottom)
                If ll > 0 Then p.AddArc(r.Left, r.Bottom - ll * 2, ll * 2, ll * 2, 90, 90) Else p.AddLine(r.Left, r.Bottom, r.Left, r.Bottom)
                p.CloseFigure()
        End Select
        Return p
    End Function

    ''' <summary>True where a point of the control lies inside the drawn shape.</summary>
    Friend Function IsInButtonArea(ByVal pt As Point) As Boolean
        ' The hit test uses the same path as painting, so clicks fall exactly on the drawn fill,
        ' border edge included.
        Using p As GraphicsPath = ShapePath()
            Return p.IsVisible(pt)
        End Using
    End Function

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)
        _over = True
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        _over = False
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' A right-button press, or a press outside the shape, such as a rounded corner, does not
        ' start a press. _pressed stays False, so the matching mouse-up is ignored too.
        If e.Button <> MouseButtons.Left OrElse Not IsInButtonArea(e.Location) Then Exit Sub
        If CanFocus Then Focus()
        _mouse = e.Location
        _pressed = True
        _repeated = False
        ' The repeat runs only for a listener: the first after 400 ms, then every 100 ms.
        If AutoRepeatClickEvent IsNot Nothing Then
            RepeatTimer.Interval = 400
            RepeatTimer.Start()
        End If
        Invalidate()
    End Sub

    Private Sub RepeatTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles RepeatTimer.Tick
        ' The interval changes after the first tick, which gives the 400 ms delay and then 100 ms
        ' repeats. A press started without a listener never ticks.
        RepeatTimer.Interval = 100
        ' The timer stops itself if the press ended or the control was disabled between ticks.
        If Not _pressed OrElse Not Enabled Then RepeatTimer.Stop() : Exit Sub
        ' With the pointer dragged outside the shape, repeats pause but the timer keeps running.
        ' They resume when OnMouseMove brings _mouse back inside.
        If Not IsInButtonArea(_mouse) Then Exit Sub
        _repeated = True
        RaiseEvent AutoRepeatClick(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' This runs on every move, pressed or not, so the Tick handler always tests the current
        ' pointer position.
        _mouse = e.Location
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' A release with no valid press pending exits here, so nothing is raised. This covers a
        ' press outside the shape, a press by another button, or a press ended by disabling the
        ' control.
        If Not _pressed OrElse e.Button <> MouseButtons.Left Then Exit Sub
        _pressed = False
        RepeatTimer.Stop()
        Invalidate()
        ' A hold that already repeated has done its work; a plain click counts once.
        If _repeated OrElse Not IsInButtonArea(e.Location) Then Exit Sub
        ' Checked is toggled before ClickButtonArea is raised, so CheckedChanged fires first and
        ' click handlers already see the new state. A release outside the shape toggles nothing.
        If _checkButton Then Checked = Not _checked
        RaiseEvent ClickButtonArea(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        MyBase.OnEnabledChanged(e)
        ' Disabling mid-press clears _pressed, so the later mouse-up exits at its first check and
        ' no click is raised. It also stops the repeat timer.
        If Not Enabled Then _pressed = False : _over = False : RepeatTimer.Stop()
        Invalidate()
    End Sub

#End Region

#Region "Painting"

    ''' <summary>Shifts a colour darker (positive) or lighter (negative) by amount, keeping alpha.</summary>
    Private Shared Function Shade(ByVal c As Color, ByVal amount As Integer) As Color
        ' A fully transparent colour is returned unchanged, so hovering does not turn a
        ' transparent fill into visible black. Otherwise each channel is clamped to 0..255. For
        ' example, 240,240,240 with amount 30 becomes 210,210,210, and with 60 it becomes
        ' 180,180,180.
        If Not c.IsEmpty AndAlso c.A = 0 Then Return c
        Return Color.FromArgb(c.A, Math.Min(255, Math.Max(0, c.R - amount)), _
                              Math.Min(255, Math.Max(0, c.G - amount)), Math.Min(255, Math.Max(0, c.B - amount)))
    End Function

    Private Function Paintable(ByVal c As Color) As Color
        If Not Enabled Then
            ' When disabled, the colour becomes a luminance grey and is then moved two thirds of
            ' the way toward 200. Black gives 0, then (0 + 400) \ 3 = 133. White gives 255, then
            ' (255 + 400) \ 3 = 218. The result is a narrow light-grey range. Alpha is kept.
            Dim grey As Integer = CInt(c.R * 0.3 + c.G * 0.59 + c.B * 0.11)
            grey = (grey + 2 * 200) \ 3
            Return Color.FromArgb(c.A, grey, grey, grey)
        End If
        ' Pressed is tested before hover, so a pressed button gets the double shade even while the
        ' pointer is over it.
        If _pressed Then Return Shade(c, _dimFactorOver * 2)
        If _over Then Return Shade(c, _dimFactorOver)
        Return c
    End Function

    Private Function MakeFillBrush(ByVal path As GraphicsPath, ByVal r As Rectangle) As Brush
        ' The checked colours, fill type and focal points apply only when CheckButton and Checked
        ' are both True. Each setting is chosen on its own, so the checked look can mix fill kinds
        ' freely with the normal one.
        Dim useChecked As Boolean = _checkButton AndAlso _checked
        Dim fill As eFillType = If(useChecked, _fillTypeChecked, _fillType)
        Dim blend As cBlendItems = If(useChecked, _colorFillBlendChecked, _colorFillBlend)
        Dim solid As Color = If(useChecked, _colorFillSolidChecked, _colorFillSolid)
        Dim focal As cFocalPoints = If(useChecked, _focalPointsChecked, _focalPoints)
        If fill = eFillType.Solid OrElse blend Is Nothing OrElse Not blend.IsUsable() Then
            Return New SolidBrush(Paintable(solid))
        End If
        ' Every stop goes through Paintable, so gradients also follow the disabled, hover and
        ' pressed state. The positions are copied unchanged from iPoint at the same index.
        Dim cb As New ColorBlend(blend.iColor.Length)
        For i As Integer = 0 To blend.iColor.Length - 1
            cb.Colors(i) = Paintable(blend.iColor(i))
            cb.Positions(i) = blend.iPoint(i)
        Next
        If fill = eFillType.Blend Then
            ' The brush rectangle is one pixel wider and taller than r because ShapePath reaches
            ' r.Right and r.Bottom. This way the gradient's end colour lands on those last pixels.
            ' InterpolationColors then replaces the two end colours given to the constructor.
            Dim lb As New LinearGradientBrush(New Rectangle(r.X, r.Y, r.Width + 1, r.Height + 1), Color.White, Color.Black, _fillTypeLinear)
            lb.InterpolationColors = cb
            Return lb
        End If
        Dim pb As New PathGradientBrush(path)
        ' The focal fractions are scaled onto r. For r = 0,0,99,29 the default 0.5 and 0.5 give a
        ' centre of (49.5, 14.5). Values outside 0..1 are passed on as they are.
        pb.CenterPoint = New PointF(r.X + focal.CenterPtX * r.Width, r.Y + focal.CenterPtY * r.Height)
        pb.FocusScales = New PointF(focal.FocusPtX, focal.FocusPtY)
        pb.InterpolationColors = cb
        Return pb
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Painting order is fill, then border over the fill edge, then the side image, then the
        ' image and text. Later steps draw on top of earlier ones.
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = SmoothingMode.AntiAlias
        Dim r As Rectangle = ShapeRectangle()
        Using path As GraphicsPath = ShapePath()
            ' The brush is built from the same path and rectangle it fills, so a path gradient
            ' follows the shape exactly. Both objects are disposed right after use.
            Using b As Brush = MakeFillBrush(path, r)
                g.FillPath(b, path)
            End Using
            If _borderShow Then
                Using p As New Pen(Paintable(_borderColor))
                    g.DrawPath(p, path)
                End Using
            End If
        End Using
        If _sideImage IsNot Nothing Then
            DrawImage(g, _sideImage, Aligned(ClientRectangle, _sideImageSize, _sideImageAlign))
        End If
        ' Anti-aliasing is wanted only for the shape outline. It is turned off before images are
        ' drawn.
        g.SmoothingMode = SmoothingMode.None
        DrawContent(g, r)
    End Sub

    Private Function CurrentImage() As Image
        ' An explicit Image wins over the ImageList. An index out of range returns Nothing, so
        ' DrawContent draws no image and gives the text the whole area.
        If _image IsNot Nothing Then Return _image
        If _imageList IsNot Nothing AndAlso _imageIndex >= 0 AndAlso _imageIndex < _imageList.Images.Count Then
            Return _imageList.Images(_imageIndex)
        End If
        Return Nothing
    End Function

    Private Sub DrawImage(ByVal g As Graphics, ByVal img As Image, ByVal dest As Rectangle)
        If Enabled Then
            g.DrawImage(img, dest)
        Else
            ' DrawImageDisabled draws at the image's own size, so the image is first copied into a
            ' bitmap of the target size. That copy is disposed once drawn.
            Using bmp As New Bitmap(img, dest.Size)
                ControlPaint.DrawImageDisabled(g, bmp, dest.X, dest.Y, Color.Transparent)
            End Using
        End If
    End Sub

    Private Shared Function Aligned(ByVal area As Rectangle, ByVal sz As Size, ByVal align As ContentAlignment) As Rectangle
        ' Horizontal and vertical placement are decided in two separate passes. Left and top keep
        ' the area origin. For area 0,0,99,29 and a 16 x 16 MiddleCenter image, x = (99 - 16) \ 2
        ' = 41 and y = (29 - 16) \ 2 = 6.
        Dim x As Integer = area.X, y As Integer = area.Y
        Select Case align
            Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                x = area.X + (area.Width - sz.Width) \ 2
            Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                x = area.Right - sz.Width
        End Select
        Select Case align
            Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                y = area.Y + (area.Height - sz.Height) \ 2
            Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                y = area.Bottom - sz.Height
        End Select
        Return New Rectangle(x, y, sz.Width, sz.Height)
    End Function

    ''' <summary>Image and text inside the shape less TextMargin, placed by TextImageRelation.</summary>
    Private Sub DrawContent(ByVal g As Graphics, ByVal shapeRect As Rectangle)
        ' The content area is ShapeRectangle less TextMargin. Padding is already excluded, so text
        ' and image sit inside the drawn shape.
        Dim area As New Rectangle(shapeRect.X + _textMargin.Left, shapeRect.Y + _textMargin.Top, _
                                  shapeRect.Width - _textMargin.Horizontal, shapeRect.Height - _textMargin.Vertical)
        ' While pressed, image and text shift one pixel down and right, together with the darker
        ' fill.
        If _pressed Then area.Offset(1, 1)
        Dim textArea As Rectangle = area
        Dim img As Image = CurrentImage()
        If img IsNot Nothing Then
            Dim imgArea As Rectangle = area
            ' Each placement cuts a strip of ImageSize from one side for the image and gives the
            ' rest to the text. With ImageBeforeText and a 99-wide area, the image gets a 16-wide
            ' column at x 0 and the text x 16 to 99. Overlay, the default, leaves both on the full
            ' area.
            Select Case _textImageRelation
                Case TextImageRelation.ImageBeforeText
                    imgArea.Width = _imageSize.Width
                    textArea = New Rectangle(area.X + _imageSize.Width, area.Y, area.Width - _imageSize.Width, area.Height)
                Case TextImageRelation.TextBeforeImage
                    imgArea = New Rectangle(area.Right - _imageSize.Width, area.Y, _imageSize.Width, area.Height)
                    textArea.Width = area.Width - _imageSize.Width
                Case TextImageRelation.ImageAboveText
                    imgArea.Height = _imageSize.Height
                    textArea = New Rectangle(area.X, area.Y + _imageSize.Height, area.Width, area.Height - _imageSize.Height)
                Case TextImageRelation.TextAboveImage
                    imgArea = New Rectangle(area.X, area.Bottom - _imageSize.Height, area.Width, _imageSize.Height)
                    textArea.Height = area.Height - _imageSize.Height
            End Select
            DrawImage(g, img, Aligned(imgArea, _imageSize, _imageAlign))
        End If
        If String.IsNullOrEmpty(Text) Then Exit Sub
        ' NoPrefix shows an ampersand literally instead of underlining the next character.
        ' WordBreak wraps long text within textArea.
        Dim flags As TextFormatFlags = TextFormatFlags.WordBreak Or TextFormatFlags.NoPrefix
        Select Case _textAlign
            Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                flags = flags Or TextFormatFlags.HorizontalCenter
            Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                flags = flags Or TextFormatFlags.Right
        End Select
        Select Case _textAlign
            Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                flags = flags Or TextFormatFlags.VerticalCenter
            Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                flags = flags Or TextFormatFlags.Bottom
        End Select
        ' The shadow is drawn first, one pixel down and right, so the real text covers it. It is
        ' left out when disabled, where the text turns GrayText.
        If _textShadowShow AndAlso Enabled Then
            Dim shadowArea As Rectangle = textArea
            shadowArea.Offset(1, 1)
            TextRenderer.DrawText(g, Text, Font, shadowArea, _textShadow, flags)
        End If
        TextRenderer.DrawText(g, Text, Font, textArea, If(Enabled, ForeColor, SystemColors.GrayText), flags)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The control creates the timer itself, outside any component container, so it is disposed
        ' here together with the control.
        If disposing Then RepeatTimer.Dispose()
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
