' A Windows Forms panel that collapses to a 20-pixel header strip (optional graphic, rounded text
' box, optional push-pin and drop-down button) and expands to show a body of PanelSize below it.
' The IsOpen setter is where the control is resized, its clipping Region set or cleared, and
' DropDown raised; the button, double-click, Leave and handle creation all go through it.
' UpdateTextArea computes the header rectangles that OnPaint, hit testing and partial invalidation
' share, so it must run whenever HeaderWidth, the graphic or push-pin visibility change.
' blnIsResizeOK stops the Resize handler from calling ResizeMe while the code itself is changing
' Width or Height. While the pin is down, CloseDropDown and the drop-down button do nothing.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging


<System.ComponentModel.ToolboxItem(True), _
System.ComponentModel.Designer(GetType(DropDownPanelDesigner)), _
System.Drawing.ToolboxBitmap(GetType(DropDownPanel), "DropDownPanel.DropDownPanel.bmp"), _
System.ComponentModel.DefaultEvent("DropDown")> _
Partial Public Class DropDownPanel
    Inherits System.Windows.Forms.Panel

#Region " Structures, Variables, Enums, Delegates, Events "
    ''' <summary>
    ''' GetButtonPath turns this into an ellipse or a rectangle, and the same path is both drawn and
    ''' hit-tested in MouseDown, so with CircularCorners a click in a corner of the button square
    ''' does not count.
    ''' </summary>
    Public Enum eButtonShape
        SquareCorners
        CircularCorners
    End Enum

    ''' <summary>
    ''' Solid fills with colour A only; every other value blends colour A into colour B through
    ''' GetGradientBrush.
    ''' </summary>
    Public Enum eGradientType
        Solid
        BackwardDiagonal
        ForwardDiagonal
        Horizontal
        Vertical
        ''' <summary>
        ''' Colour B in the middle, fading to colour A at both sides (or top and bottom).
        ''' </summary>
        VerticalCenter
        HorizontalCenter
    End Enum

    Public Enum ePushPinState
        Up
        ''' <summary>
        ''' Not 0 is -1, all bits set, so Not Up gives Down and Not Down gives Up; MouseDown flips
        ''' the pin with a single Not because of this.
        ''' </summary>
        Down = Not 0
        ''' <summary>The pin as it is shown untouched, i.e. Up.</summary>
        Show = Up
    End Enum

    ''' <summary>
    ''' Read only once, in HandleCreated at run time; changing it later does not open or close the
    ''' panel.
    ''' </summary>
    Public Enum eStartUpState
        Open
        Closed
    End Enum

    'Vars used in mouse over:
    Private bmpPushPin As Bitmap
    ''' <summary>
    ''' False while the control sets its own Width or Height, so DropDownPanel_Resize skips ResizeMe
    ''' and intermediate sizes are not taken as a user resize.
    ''' </summary>
    Private blnIsResizeOK As Boolean
    ''' <summary>
    ''' Filled by UpdateTextArea; OnPaint draws the text into it and the Text setter repaints only
    ''' this area.
    ''' </summary>
    Private rectTextBox As Rectangle
    ''' <summary>
    ''' Also built by UpdateTextArea; GetButtonPath shapes the button inside it and MouseDown and
    ''' MouseUp repaint just this area.
    ''' </summary>
    Private rectDropDownButton As Rectangle
    ''' <summary>
    ''' Rectangle.Empty while the pin is hidden, so the Contains test in MouseDown is then always
    ''' false.
    ''' </summary>
    Private rectPushPin As Rectangle

    ''' <summary>
    ''' IsOpen carries the new state; the event fires on every IsOpen assignment, even when the
    ''' value does not change.
    ''' </summary>
    Delegate Sub DropDownEventHandler(ByVal sender As Object, ByVal IsOpen As Boolean)
    Event DropDown As DropDownEventHandler

    Delegate Sub TextBoxChangedEventHandler(ByVal sender As Object)
    Event TextBoxChanged As TextBoxChangedEventHandler


#End Region


#Region " Window Events "

    ''' <summary>
    ''' StartUpState is applied only at run time so the designer keeps showing the control at the
    ''' size it was laid out; ResizeMe runs in both cases to normalise size and region.
    ''' </summary>
    Private Sub DropDownPanel_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleCreated

        If Me.DesignMode = False Then
            Select Case StartUpState
                Case eStartUpState.Closed
                    Me.CloseDropDown()
                Case eStartUpState.Open
                    Me.OpenDropDown()
            End Select
        End If
        Call Me.ResizeMe()

    End Sub

#End Region


#Region " Private Vars "

    ''' <summary>
    ''' Offset from the button's top-left of the white centre of its path gradient: 16 while
    ''' pressed, 4 after any release, 0 until the first release.
    ''' </summary>
    Private CenterPointAdjust As Integer
    ''' <summary>
    ''' Set when a left press lands on the button; MouseUp toggles IsOpen whenever this is set,
    ''' wherever the release happens.
    ''' </summary>
    Private MouseDownButton As Boolean

#End Region

#Region " Property Settings "

    '====================================================================================
    '       BackgroundImage, BackgroundImageLayout, BorderStyle, AutoScroll and auto size
    '       Hidden from the property browser. They don't apply to this control
    '====================================================================================

    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property BackgroundImage As Boolean
        Get
            ' The getter always returns False and the setter drops the value, so assignments from
            ' code or designer serialisation have no effect; the same holds for the four
            ' properties below.
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property BackgroundImageLayout As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property BorderStyle As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property


    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property AutoScroll As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property AutoSize As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' Layout code such as ResizeMe and the HeaderWidth setter reads this field directly rather
    ''' than through IsOpen.
    ''' </summary>
    Private _IsOpen As Boolean

    <System.ComponentModel.Category("Appearance DropDown"), _
    System.ComponentModel.Description("Get or Set if the Panel is in the Open State")> _
    Public Property IsOpen() As Boolean
        Get
            Return _IsOpen
        End Get
        Set(ByVal value As Boolean)
            ' The Width and Height changes below raise Resize; with the flag off, ResizeMe is not
            ' run against the half-changed size.
            blnIsResizeOK = False
            _IsOpen = value

            If value Then
                Me.BringToFront()
                ' The open width is the wider of body and header, e.g. PanelSize 150x100 with
                ' HeaderWidth 200 gives 200x121, the 21 being the 20-pixel header plus a 1-pixel
                ' gap above the body at y=21.
                Me.Width = Math.Max(PanelSize.Width, HeaderWidth)
                Me.Height = PanelSize.Height + 21
                ' The region clips the control to header plus body, so when one is narrower than
                ' the other the corner beside it shows whatever lies behind.
                UpdateRegion()
            Else
                Me.Width = HeaderWidth
                Me.Height = 20
                ' Closed, the control is exactly the header's size, so no clipping is needed.
                Me.Region = Nothing
            End If

            blnIsResizeOK = True

            Me.Invalidate()

            RaiseEvent DropDown(Me, _IsOpen)
        End Set
    End Property

    Private _HeaderWidth As Integer

    <System.ComponentModel.Description("Get or Set the width of the Text Window"), _
    System.ComponentModel.Category("Appearance DropDown")> _
    Public Property HeaderWidth() As Integer
        Get
            Return _HeaderWidth
        End Get
        Set(ByVal value As Integer)
            ' Closed, the width follows the header at once; open, the width is left for ResizeMe,
            ' which only widens it up to HeaderWidth.
            _HeaderWidth = value
            If _IsOpen = False Then
                blnIsResizeOK = False
                Me.Width = HeaderWidth
                blnIsResizeOK = True
            End If

            ' The header rectangles must be rebuilt before ResizeMe and the repaint use them.
            UpdateTextArea()
            Call ResizeMe()
            Me.Invalidate()
        End Set
    End Property

    Private _StartUpState As eStartUpState

    <System.ComponentModel.Description("Get or Set if the initial state of the Panel is Open or Closed"), _
    System.ComponentModel.Category("Appearance DropDown")> _
    Public Property StartUpState() As eStartUpState
        Get
            Return _StartUpState
        End Get
        Set(ByVal value As eStartUpState)
            _StartUpState = value
        End Set
    End Property

    Private _PanelSize As Size

    <System.ComponentModel.Category("Appearance DropDown"), _
    System.ComponentModel.Description("Get or Set the Size of the DropDown Panel")> _
    Public Property PanelSize() As Size
        Get
            Return _PanelSize
        End Get
        Set(ByVal value As Size)
            ' Open, the width becomes PanelSize.Width alone; the Resize handler's ResizeMe then
            ' widens it back to HeaderWidth when narrower, provided the control sits on a form.
            _PanelSize = value
            If Me.IsOpen = True Then
                Me.Width = PanelSize.Width
                Me.Height = PanelSize.Height + 21
                UpdateRegion()
            End If
            Me.Invalidate()
        End Set
    End Property

    Private _PanelCornerRadius As Integer = 5

    <System.ComponentModel.Description("Get or Set the Corner Radius"), _
    System.ComponentModel.Category("Appearance DropDown"), _
    System.ComponentModel.DefaultValue(5)> _
    Public Property PanelCornerRadius() As Integer
        Get
            Return _PanelCornerRadius
        End Get
        Set(ByVal value As Integer)
            ' Negative values clamp to 0, which GetRectPath draws as a plain square-cornered
            ' rectangle.
            If value < 0 Then
                _PanelCornerRadius = 0
            Else
                _PanelCornerRadius = value
            End If
            ' The region is built from plain rectangles, so the radius only changes what OnPaint
            ' draws.
            UpdateRegion()
            Me.Invalidate()
        End Set
    End Property

    Private _PanelGradientType As eGradientType

    <System.ComponentModel.Category("Appearance DropDown"), _
    System.ComponentModel.Description("Get or Set the Gradient type to fill the Panel with")> _
    Public Property PanelGradientType() As eGradientType
        Get
            Return _PanelGradientType
        End Get
        Set(ByVal value As eGradientType)
            _PanelGradientType = value
            Me.Invalidate()
        End Set
    End Property

    Private _PanelBackColorA As Color

    <System.ComponentModel.Description("Get or Set the Primary Color of the DropDown Panel"), _
    System.ComponentModel.Category("Appearance DropDown")> _
    Public Property PanelBackColorA() As Color
        Get
            Return _PanelBackColorA
        End Get
        Set(ByVal value As Color)
            _PanelBackColorA = value
            Me.Invalidate()
        End Set
    End Property

    Private _PanelBackColorB As Color

    <System.ComponentModel.Description("Get or Set the Secondary Color of the DropDown Panel"), _
    System.ComponentModel.Category("Appearance DropDown")> _
    Public Property PanelBackColorB() As Color
        Get
            Return _PanelBackColorB
        End Get
        Set(ByVal value As Color)
            _PanelBackColorB = value
            Me.Invalidate()
        End Set
    End Property

    Private _PanelBorderColor As Color

    <System.ComponentModel.Category("Appearance DropDown"), _
    System.ComponentModel.Description("Get or Set the Border Color of the DropDown Panel")> _
    Public Property PanelBorderColor() As Color
        Get
            Return _PanelBorderColor
        End Get
        Set(ByVal value As Color)
            _PanelBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    Private _AutoControlMargin As Integer

    <System.ComponentModel.Category("Appearance DropDown"), _
    System.ComponentModel.Description("Get or Set the Right and Bottom Margin from the controls")> _
    Public Property AutoControlMargin() As Integer
        Get
            Return _AutoControlMargin
        End Get
        Set(ByVal value As Integer)
            _AutoControlMargin = value
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from the base Text so that setting it repaints only the text box and raises
    ''' TextBoxChanged.
    ''' </summary>
    Private _Text As String = ""


    <System.ComponentModel.Category("Appearance DropDown"), _
    System.ComponentModel.Description("Get or Set the Text to appear in the Text Box"), _
    System.ComponentModel.Browsable(True)> _
    Public Overrides Property Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal value As String)
            _Text = value
            Me.Invalidate(rectTextBox)
            ' Raised on every assignment, even when the text is the same.
            RaiseEvent TextBoxChanged(Me)
        End Set
    End Property


    Private _TextBoxCornerRadius As Integer = 5

    <System.ComponentModel.Description("Get or Set the Corner Radius of the Text Box"), _
    System.ComponentModel.Category("Appearance DropDown"), _
    System.ComponentModel.DefaultValue(5)> _
    Public Property TextBoxCornerRadius() As Integer
        Get
            Return _TextBoxCornerRadius
        End Get
        Set(ByVal value As Integer)
            ' Besides rounding, the radius decides whether the text box is drawn at all: OnPaint
            ' needs a width over twice the radius, e.g. more than 10 pixels for radius 5.
            If value < 0 Then
                _TextBoxCornerRadius = 0
            Else
                _TextBoxCornerRadius = value
            End If

            Me.Invalidate()
        End Set
    End Property

    Private _TextBoxGradientType As eGradientType

    <System.ComponentModel.Description("Get or Set the Gradient type to fill the Text Box with"), _
    System.ComponentModel.Category("Appearance DropDown")> _
    Public Property TextBoxGradientType() As eGradientType
        Get
            Return _TextBoxGradientType
        End Get
        Set(ByVal value As eGradientType)
            _TextBoxGradientType = value
            Me.Invalidate()
        End Set
    End Property

    Private _TextBoxBackColorA As Color

    <System.ComponentModel.Description("Get or Set the Primary Color of the Text Box"), _
    System.ComponentModel.Category("Appearance DropDown")> _
    Public Property TextBoxBackColorA() As Color
        Get
            Return _TextBoxBackColorA
        End Get
        Set(ByVal value As Color)
            _TextBoxBackColorA = value
            Me.Invalidate()
        End Set
    End Property

    Private _TextBoxBackColorB As Color

    <System.ComponentModel.Description("Get or Set the Secondary Color of the Text Box"), _
    System.ComponentModel.Category("Appearance DropDown")> _
    Public Property TextBoxBackColorB() As Color
        Get
            Return _TextBoxBackColorB
        End Get
        Set(ByVal value As Color)
            _TextBoxBackColorB = value
            Me.Invalidate()
        End Set
    End Property

    Private _TextBoxBorderColor As Color

    <System.ComponentModel.Category("Appearance DropDown"), _
    System.ComponentModel.Description("Get or Set the Border Color of the Text Box")> _
    Public Property TextBoxBorderColor() As Color
        Get
            Return _TextBoxBorderColor
        End Get
        Set(ByVal value As Color)
            _TextBoxBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    Private _ButtonShape As eButtonShape

    <System.ComponentModel.Description("Get or Set the Shape of the DropDown Button"), _
    System.ComponentModel.Category("Appearance DropDown")> _
    Public Property ButtonShape() As eButtonShape
        Get
            Return _ButtonShape
        End Get
        Set(ByVal value As eButtonShape)
            _ButtonShape = value
            Me.Invalidate()
        End Set
    End Property

    Private _ShowPushPin As Boolean

    <System.ComponentModel.Description("Get or Set If the Push Pin is Visible"), _
    System.ComponentModel.Category("Appearance DropDown")> _
    Public Property ShowPushPin() As Boolean
        Get
            Return _ShowPushPin
        End Get
        Set(ByVal value As Boolean)
            _ShowPushPin = value
            ' Hiding the pin also releases it, so a hidden pin cannot keep the panel from closing.
            If value = False Then PushPinState = ePushPinState.Up
            ' UpdateTextArea hands the pin's 20 pixels plus its 1-pixel gap back to the text box.
            UpdateTextArea()
            Me.Invalidate()
        End Set
    End Property

    Private _PushPinState As ePushPinState

    <System.ComponentModel.Category("Appearance DropDown"), _
    System.ComponentModel.Description("Get or Set If the Push Pin is Up or Down")> _
    Public Property PushPinState() As ePushPinState
        Get
            Return _PushPinState
        End Get
        Set(ByVal value As ePushPinState)

            _PushPinState = value

            ' bmpPushPin is assigned only here, by key from imglst, so the pin OnPaint draws
            ' follows the last value set through this property.
            If _PushPinState = ePushPinState.Down Then
                bmpPushPin = imglst.Images("PushPinDn")
            Else
                bmpPushPin = imglst.Images("PushPinUp")
            End If

            Me.Invalidate()

        End Set
    End Property

    Private _GraphicBorderColor As Color

    <System.ComponentModel.Description("Get or Set the Border Color around the Graphic"), _
    System.ComponentModel.Category("Appearance DropDown")> _
    Public Property GraphicBorderColor() As Color
        Get
            Return _GraphicBorderColor
        End Get
        Set(ByVal value As Color)
            _GraphicBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    Private _GraphicImage As Bitmap

    <System.ComponentModel.Description("Get or Set the Image next to the Text Box"), _
    System.ComponentModel.Category("Appearance DropDown")> _
    Public Property GraphicImage() As Bitmap
        Get
            Return _GraphicImage
        End Get
        Set(ByVal value As Bitmap)
            ' Only the header strip is repainted, as the image sits in it.
            _GraphicImage = value
            UpdateTextArea()
            Me.Invalidate(New Rectangle(0, 0, _HeaderWidth, 21))
        End Set
    End Property

    Private _GraphicWidth As Integer

    <System.ComponentModel.Description("Get or Set the width of the Graphic Image width"), _
    System.ComponentModel.Category("Appearance DropDown")> _
    Public Property GraphicWidth() As Integer
        Get
            Return _GraphicWidth
        End Get
        Set(ByVal value As Integer)
            ' Used as the graphic's width only while GraphicAutoWidth is False.
            _GraphicWidth = value
            UpdateTextArea()
            Me.Invalidate(New Rectangle(0, 0, _HeaderWidth, 21))
        End Set
    End Property

    Private _GraphicAutoWidth As Boolean

    <System.ComponentModel.Category("Appearance DropDown"), _
    System.ComponentModel.Description("Get or Set to Automatically Size the Width from the Image Aspect Ratio")> _
    Public Property GraphicAutoWidth() As Boolean
        Get
            Return _GraphicAutoWidth
        End Get
        Set(ByVal value As Boolean)
            ' When True the width is taken from the image's aspect ratio at a height of 20, e.g. a
            ' 64x32 image is drawn 40 pixels wide.
            _GraphicAutoWidth = value
            UpdateTextArea()
            Me.Invalidate(New Rectangle(0, 0, _HeaderWidth, 21))
        End Set
    End Property

#End Region


#Region " Mouse Events "

    ''' <summary>
    ''' Only presses in the 20-pixel header count; the button is tested first, then the pin.
    ''' </summary>
    Private Sub DropDownPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left = True Then
            If e.Y < 20 Then
                ' GetButtonPath returns a new path each call; Using disposes it after the hit
                ' test.
                Using ButtonPath As GraphicsPath = GetButtonPath()
                    If IsMouseOverArea(e.X, e.Y, ButtonPath) = True Then
                        ' While the pin is down the button ignores presses, so the panel cannot be
                        ' toggled from it.
                        If PushPinState = ePushPinState.Down = True Then
                            Exit Sub
                        Else
                            MouseDownButton = True
                            ' Moving the gradient's white centre to 16 gives the pressed look; the
                            ' toggle itself waits for MouseUp.
                            CenterPointAdjust = 16
                            Me.Invalidate(rectDropDownButton)
                        End If
                    ElseIf IsOpen = True AndAlso rectPushPin.Contains(e.Location) = True Then
                        PushPinState = Not PushPinState
                        Me.Invalidate(rectPushPin)
                    End If
                End Using
            End If
        End If

    End Sub

    ''' <summary>
    ''' Toggles only if the press began on the button, and always returns the highlight to its
    ''' resting offset of 4.
    ''' </summary>
    Private Sub DropDownPanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        If MouseDownButton = True Then
            IsOpen = Not IsOpen
            MouseDownButton = False
        End If

        CenterPointAdjust = 4

        Me.Invalidate(rectDropDownButton)
    End Sub

    ''' <summary>
    ''' Builds a Region from the path and asks whether the point lies inside it, so an elliptical
    ''' button excludes the corners of its square.
    ''' </summary>
    Private Function IsMouseOverArea(ByVal X As Integer, ByVal Y As Integer, _
     ByVal GP As System.Drawing.Drawing2D.GraphicsPath) As Boolean
        Using RepaintCheck As New Region(GP)
            Return RepaintCheck.IsVisible(X, Y)
        End Using
    End Function

#End Region


#Region " Draw Control "

    ''' <summary>
    ''' Drawn in order graphic, text box, body, drop-down button, then pin, each over what came
    ''' before.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim MaxWidth As Integer

        If _GraphicImage IsNot Nothing Then

            ' Same width formula as UpdateTextArea, so the graphic ends one pixel before the text
            ' box, e.g. a 64x32 image gives 40 and the text box starts at x=41.
            MaxWidth = IIf(_GraphicAutoWidth = True, _GraphicImage.Width / _GraphicImage.Height * 20, _GraphicWidth)

            e.Graphics.DrawImage(_GraphicImage, 0, 0, MaxWidth, 20)
            Using GraphicPen As New Pen(_GraphicBorderColor)
                ' The outline spans rows 0 through 19, staying inside the 20-pixel header.
                e.Graphics.DrawRectangle(GraphicPen, 0, 0, MaxWidth, 19)
            End Using

        End If

        ' The text box and its text are skipped when too narrow for two corner arcs, which also
        ' covers the zero or negative widths UpdateTextArea can give a narrow header.
        If rectTextBox.Width > (_TextBoxCornerRadius * 2) Then
            Using TextBoxPath As GraphicsPath = GetRectPath(rectTextBox, TextBoxCornerRadius)
                If _TextBoxGradientType = eGradientType.Solid Then
                    Using TextBoxBrush As New SolidBrush(_TextBoxBackColorA)
                        e.Graphics.FillPath(TextBoxBrush, TextBoxPath)
                    End Using
                Else
                    Using LGB As LinearGradientBrush = GetGradientBrush(rectTextBox, _TextBoxBackColorA, _TextBoxBackColorB, _TextBoxGradientType)
                        e.Graphics.FillPath(LGB, TextBoxPath)
                    End Using
                End If
                Using TextBoxPen As New Pen(_TextBoxBorderColor)
                    e.Graphics.DrawPath(TextBoxPen, TextBoxPath)
                End Using
            End Using

            ' Centred on one line, with an ellipsis when the text is too long for the box.
            If _Text <> "" Then
                Using SF As New StringFormat
                    SF.Alignment = StringAlignment.Center
                    SF.LineAlignment = StringAlignment.Center
                    SF.FormatFlags = StringFormatFlags.NoWrap
                    SF.Trimming = StringTrimming.EllipsisCharacter
                    Using TextBrush As New SolidBrush(Me.ForeColor)
                        e.Graphics.DrawString(_Text, Me.Font, TextBrush, rectTextBox, SF)
                    End Using
                End Using
            End If

        End If

        If IsOpen = True Then
            ' The body starts at y=21, one pixel below the header; one pixel is taken from each
            ' size so the border is drawn within the control.
            Dim rect As Rectangle = New Rectangle(0, 21, PanelSize.Width - 1, PanelSize.Height - 1)
            Using PanelPath As GraphicsPath = GetRectPath(rect, PanelCornerRadius)
                If _PanelGradientType = eGradientType.Solid Then
                    Using PanelBrush As New SolidBrush(_PanelBackColorA)
                        e.Graphics.FillPath(PanelBrush, PanelPath)
                    End Using
                Else
                    Using LGB As LinearGradientBrush = GetGradientBrush(rect, _PanelBackColorA, _PanelBackColorB, _PanelGradientType)
                        e.Graphics.FillPath(LGB, PanelPath)
                    End Using
                End If
                Using PanelPen As New Pen(_PanelBorderColor)
                    e.Graphics.DrawPath(PanelPen, PanelPath)
                End Using
            End Using
        End If


        DrawDropDownButton(e.Graphics)
        If _ShowPushPin Then e.Graphics.DrawImage(bmpPushPin, rectPushPin)
        'Ensure the Controls Y go below not above.

        Dim ctl As System.Windows.Forms.Control
        ' Child controls above y=21 are pushed down to the top of the body unless tagged
        ' "IgnoreMe"; as this runs on every paint, controls placed or moved later also move down.
        For Each ctl In Me.Controls
            If ctl.Location.Y < 21 Then
                If Not "IgnoreMe".Equals(ctl.Tag) Then
                    ctl.Location = New Point(ctl.Location.X, 21)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' The mode is looked up by name, so the non-Solid eGradientType names must stay identical to
    ''' LinearGradientMode member names, a "Center" suffix aside. Solid never reaches this lookup.
    ''' </summary>
    Private Function GetGradientBrush(ByVal rect As Rectangle, ByVal ColorA As Color, ByVal ColorB As Color, ByVal GradientType As eGradientType) As LinearGradientBrush
        Dim Name As String = GradientType.ToString.Replace("Center", "")
        Dim LGB As New LinearGradientBrush(rect, ColorA, ColorB, CType([Enum].Parse(GetType(LinearGradientMode), Name), LinearGradientMode))
        ' Name differs only for the Center values, e.g. HorizontalCenter becomes Horizontal, and
        ' those get a triangular blend peaking at the midpoint.
        If Name <> GradientType.ToString Then LGB.SetBlendTriangularShape(0.5F)
        Return LGB
    End Function

    ''' <summary>
    ''' Lays out the 20-pixel header from left to right: the graphic, the text box, the push-pin
    ''' (when shown) and the 21-pixel drop-down button at the right end.
    ''' </summary>
    Private Sub UpdateTextArea()
        Dim Left As Integer = 0
        If _GraphicImage IsNot Nothing Then
            ' The extra 1 puts the text box one pixel past the graphic's right border.
            Left = IIf(_GraphicAutoWidth = True, _GraphicImage.Width / _GraphicImage.Height * 20, _GraphicWidth) + 1
        End If

        ' E.g. HeaderWidth 200: button at x=180, pin at x=159 to 178, and the text box from Left
        ' up to x=157, 158-Left wide.
        rectDropDownButton = New Rectangle(_HeaderWidth - 20, 0, 19, 19)
        Dim Right As Integer = rectDropDownButton.X - 1

        If _ShowPushPin Then
            rectPushPin = New Rectangle(Right - 20, 0, 20, 20)
            Right = rectPushPin.X - 1
        Else
            rectPushPin = Rectangle.Empty
        End If

        ' A narrow header can make this width zero or negative; OnPaint's width check then skips
        ' the text box.
        rectTextBox = New Rectangle(Left, 0, Right - Left, 19)
    End Sub

    ''' <summary>
    ''' Fills the button path with a path gradient whose white centre is offset by
    ''' CenterPointAdjust, draws a chevron pointing up when open and down when closed, then outlines
    ''' the button in navy.
    ''' </summary>
    Public Sub DrawDropDownButton(ByRef g As System.Drawing.Graphics)

        ' The anti-aliasing setting stays on the caller's Graphics, so the pin image OnPaint draws
        ' afterwards uses it too.
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        Using P2 As New System.Drawing.Pen(Color.DimGray, 2)

            P2.StartCap = Drawing2D.LineCap.Round
            P2.EndCap = Drawing2D.LineCap.Round

            Dim MyGraphicsPath As New Drawing2D.GraphicsPath
            Dim MyButtonGraphicsPath As System.Drawing.Drawing2D.GraphicsPath = GetButtonPath()

            If Me.IsOpen Then
                With rectDropDownButton
                    MyGraphicsPath.AddLine(.X + 5, .Y + (.Height * 0.59F), .X + (.Width / 2.0F), .Y + (.Height * 0.39F))
                    MyGraphicsPath.AddLine(.X + (.Width / 2.0F), .Y + (.Height * 0.39F), .X + .Width - 5, .Y + (.Height * 0.59F))
                End With
            Else
                With rectDropDownButton
                    MyGraphicsPath.AddLine(.X + 5, .Y + (.Height * 0.39F), .X + (.Width / 2.0F), .Y + (.Height * 0.59F))
                    MyGraphicsPath.AddLine(.X + (.Width / 2.0F), .Y + (.Height * 0.59F), .X + .Width - 5, .Y + (.Height * 0.39F))
                End With
            End If

            Using pthGrBrush As System.Drawing.Drawing2D.PathGradientBrush = New Drawing2D.PathGradientBrush(MyButtonGraphicsPath)
                pthGrBrush.CenterColor = Color.White
                ' E.g. a button at x=180: the centre sits at (184,4) at rest and at (196,16) while
                ' pressed.
                pthGrBrush.CenterPoint = New PointF(rectDropDownButton.X + CenterPointAdjust, rectDropDownButton.Y + CenterPointAdjust)
                pthGrBrush.SurroundColors = New Color() {Color.LightSteelBlue}
                g.FillPath(pthGrBrush, MyButtonGraphicsPath)
            End Using

            g.DrawPath(P2, MyGraphicsPath)
            g.DrawPath(Pens.Navy, MyButtonGraphicsPath)

            MyButtonGraphicsPath.Dispose()
            MyGraphicsPath.Dispose()

        End Using 'P2

    End Sub

    ''' <summary>
    ''' Each call builds a new path that the caller owns and must dispose.
    ''' </summary>
    Public Function GetButtonPath() As GraphicsPath
        Dim Path As New GraphicsPath

        If ButtonShape = eButtonShape.CircularCorners Then
            Path.AddEllipse(rectDropDownButton)
        Else
            Path.AddRectangle(rectDropDownButton)
        End If

        Return Path
    End Function

    ''' <summary>
    ''' Puts an arc of diameter twice the radius at each corner, clockwise from top-left; AddArc
    ''' joins them with straight edges and CloseFigure adds the last one. A radius of 0 gives a
    ''' plain rectangle.
    ''' </summary>
    Public Function GetRectPath(ByVal BaseRect As RectangleF, ByVal CornerRadius As Integer) As GraphicsPath
        Dim Path As New GraphicsPath

        If CornerRadius = 0 Then
            Path.AddRectangle(BaseRect)
        Else
            With Path
                Dim ArcRect As New RectangleF(BaseRect.Location, New SizeF(CornerRadius * 2, CornerRadius * 2))
                .AddArc(ArcRect, 180, 90) 'Top Left
                ArcRect.X = BaseRect.Right - (CornerRadius * 2)
                .AddArc(ArcRect, 270, 90) 'Top Right
                ArcRect.Y = BaseRect.Bottom - (CornerRadius * 2)
                .AddArc(ArcRect, 0, 90) 'Bottom Right
                ArcRect.X = BaseRect.Left
                .AddArc(ArcRect, 90, 90) 'Bottom Left
                .CloseFigure()
            End With
        End If

        Return Path
    End Function

    ''' <summary>
    ''' Header rows 0 to 19 and the body from y=21 are joined, leaving row 20 outside the region as
    ''' a one-pixel see-through gap.
    ''' </summary>
    Public Sub UpdateRegion()
        Me.Region = Nothing

        Dim RGNHead As New Region(New Rectangle(0, 0, HeaderWidth, 20))
        RGNHead.Union(New RectangleF(0, 21, PanelSize.Width, PanelSize.Height))
        ' The region is assigned as a clone so the local one can be disposed on the next line.
        Me.Region = RGNHead.Clone
        RGNHead.Dispose()

    End Sub

#End Region


    ''' <summary>
    ''' Does nothing while the pin is down; HandleCreated and Leave close through here.
    ''' </summary>
    Public Sub CloseDropDown()
        If PushPinState = ePushPinState.Down Then Exit Sub

        IsOpen = False

    End Sub

    ''' <summary>
    ''' Releases the pin first, so the panel closes even when pinned.
    ''' </summary>
    Public Sub ForceCloseDropDown()
        If PushPinState = ePushPinState.Down Then PushPinState = ePushPinState.Up
        IsOpen = False
    End Sub

    Public Sub OpenDropDown()
        IsOpen = True
    End Sub


    ''' <summary>
    ''' Keeps sizes within the rules after a resize: open, at least HeaderWidth by 20 with a fresh
    ''' region; closed, height fixed at 20, width at least 21 plus 20 for a shown pin (e.g. 30
    ''' becomes 41), and HeaderWidth follows the width.
    ''' </summary>
    Private Sub ResizeMe()
        blnIsResizeOK = False
        If _IsOpen = True Then
            If Me.Width < HeaderWidth Then Me.Width = HeaderWidth
            If Me.Height < 20 Then Me.Height = 20
            UpdateRegion()
        Else
            Dim pin As Integer = IIf(_ShowPushPin = True, 20, 0)

            If Me.Width < (21 + pin) Then Me.Width = 21 + pin
            ' The HeaderWidth setter rebuilds the header layout and calls ResizeMe itself; Width
            ' already equals HeaderWidth by then, so that nested call makes no further width
            ' change.
            If HeaderWidth <> Me.Width Then HeaderWidth = Me.Width
            If Me.Height <> 20 Then Me.Height = 20
            Me.Region = Nothing
        End If
        blnIsResizeOK = True
    End Sub


#Region " Focus Events "

    ''' <summary>
    ''' Taking focus here is what lets Leave fire, and close the panel, once focus moves elsewhere.
    ''' </summary>
    Private Sub DropDownPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Me.Focus()
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Losing focus closes the panel unless the pin is down.
    ''' </summary>
    Private Sub DropDownPanel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        CloseDropDown()
    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' ResizeMe is skipped while the form is minimized or a size change from the code is in
    ''' progress; exceptions are swallowed, including when the control has no form and FindForm
    ''' returns Nothing.
    ''' </summary>
    Private Sub DropDownPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            If Not Me.FindForm.WindowState = FormWindowState.Minimized And blnIsResizeOK = True Then
                ResizeMe()
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Sets IsOpen directly, so a double-click on the text box toggles the panel even while the pin
    ''' is down.
    ''' </summary>
    Private Sub DropDownPanel_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDoubleClick
        If rectTextBox.Contains(e.Location) Then
            IsOpen = Not _IsOpen
        End If
    End Sub

#End Region

End Class
