''' <summary>
''' Draws a round analog clock face with GDI+, with hands set from two time strings: a displayed
''' time and an optional alarm time. OnPaint builds each frame in a fixed order: body, tick marks,
''' numerals, hands, centre pin, then a glass highlight. Later layers cover earlier ones. Hand
''' colours and part visibility live in two helper objects, HandColors and ClockParts. Each holds a
''' reference to this control and invalidates it whenever one of its values changes.
''' EmptyStringConverter lets the property grid expand those objects into their settings.
''' ClockDesigner hides a few inherited properties at design time and gives a new clock a PowderBlue
''' ForeColor.
''' </summary>
<System.ComponentModel.Designer(GetType(ClockDesigner))> _
Public Class Clock

    Private WithEvents ClockParent As Control = Me.Parent

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Double buffering with all painting in OnPaint stops flicker as the face is redrawn.
        ' ResizeRedraw repaints the whole face on every size change. SupportsTransparentBackColor
        ' allows BackColor to be transparent.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or _
                 ControlStyles.DoubleBuffer Or _
                 ControlStyles.ResizeRedraw Or _
                 ControlStyles.SupportsTransparentBackColor Or _
                 ControlStyles.UserPaint, True)

    End Sub

    ''' <summary>
    ''' Passes straight through to the base ForeColor. The tick marks and numerals read it, and it
    ''' pairs with the ShouldSerialize/Reset methods below.
    ''' </summary>
    Public Shadows Property ForeColor As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(Value As Color)
            MyBase.ForeColor = Value
        End Set
    End Property
    
    ''' <summary>
    ''' PowderBlue is the design-time default that ClockDesigner assigns, so the designer writes
    ''' ForeColor only when it differs from that colour.
    ''' </summary>
    Protected Function ShouldSerializeForeColor() As Boolean
        Return Not ForeColor.Equals(System.Drawing.Color.PowderBlue)
    End Function

    Public Overrides Sub ResetForeColor()
        ForeColor = System.Drawing.Color.PowderBlue
    End Sub

    ''' <summary>
    ''' An unsized new clock starts at 96x96, which is the size used in the worked numbers below.
    ''' </summary>
    Protected Overrides ReadOnly Property DefaultSize() As System.Drawing.Size
        Get
            Dim DTS As New Size(96, 96) 
            Return DTS
        End Get
    End Property
    
    ''' <summary>
    ''' Stored already normalised by the setter, so DrawHands can pass it to CDate on every paint
    ''' without checking it again.
    ''' </summary>
    Dim m_DisplayTime As String = "00:00:00"
    <System.ComponentModel.DefaultValue(GetType(String), "00:00:00") _
    > Public Property DisplayTime() As String
        Get
            Return m_DisplayTime
        End Get
        Set(ByVal Value As String)
            ' In Visual Basic, comparing a string with Nothing is also true for "", so both null
            ' and empty input become midnight.
            If Value = Nothing Then Value = "00:00:00"
            ' Compares the raw input with the normalised stored text. Input in another format,
            ' such as "7:05", is parsed again even when it names the time already held.
            If m_DisplayTime.Equals(Value) Then Exit Property
            If IsDate(Value) = False Then Throw New Exception( _
                            String.Format(System.Globalization.CultureInfo.CurrentCulture, _
                            "The string ""{0}"" cannot be converted to a time value!{1}The format should be ""hh:mm:ss"".", _
                            Value, Chr(13) & Chr(10)))
            ' The value is stored as the current culture's long time text, so the getter can
            ' return different text from what was set. Invalidate then redraws the hands.
            m_DisplayTime = CDate(Value).ToLongTimeString
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Follows the same null, format and normalisation rules as DisplayTime. It only changes the
    ''' face when ClockParts.Alarm_Hand is True.
    ''' </summary>
    Dim m_AlarmTime As String = "00:00:00"
    <System.ComponentModel.DefaultValue(GetType(String), "00:00:00") _
    > Public Property AlarmTime() As String
        Get
            Return m_AlarmTime
        End Get
        Set(ByVal Value As String)
            If Value = Nothing Then Value = "00:00:00"
            If m_AlarmTime.Equals(Value) Then Exit Property
            If IsDate(Value) = False Then Throw New Exception( _
                            String.Format(System.Globalization.CultureInfo.CurrentCulture, _
                            "The string ""{0}"" cannot be converted to a time value!{1}The format should be ""hh:mm:ss"".", _
                            Value, Chr(13) & Chr(10)))
            m_AlarmTime = CDate(Value).ToLongTimeString
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' DrawBody derives the frame's light, dark and darkest shades from this one colour.
    ''' </summary>
    Dim m_BodyColor As Color = System.Drawing.Color.Olive
    <System.ComponentModel.Category("Appearance") _
    , System.ComponentModel.Description("Returns/sets the color of the Clocks Body.") _
    , System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Olive") _
    > Public Property BodyColor() As Color
        Get
            Return m_BodyColor
        End Get
        Set(ByVal Value As Color)
            If m_BodyColor.Equals(Value) Then Exit Property
            m_BodyColor = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Created with Me so its setters repaint this clock. Content serialisation makes the designer
    ''' write each colour as a nested setting instead of replacing the object.
    ''' </summary>
    Dim m_HandColor As HandColors = New HandColors(Me)
    <System.ComponentModel.Category("Appearance") _
    , System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content) _
    > Public Property HandColor() As HandColors
        Get
            Return m_HandColor
        End Get
        Set(ByVal Value As HandColors)
            ' Swapping in another object does not repaint; only its later property changes do.
            m_HandColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Works the same way as HandColor: the flags repaint this clock, and the designer stores them
    ''' as nested settings.
    ''' </summary>
    Dim m_VisibleParts As ClockParts = New ClockParts(Me)
    <System.ComponentModel.Category("Appearance") _
    , System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content) _
    > Public Property VisibleParts() As ClockParts
        Get
            Return m_VisibleParts
        End Get
        Set(ByVal Value As ClockParts)
            m_VisibleParts = Value
        End Set
    End Property

    ''' <summary>
    ''' Paint order matters. The pin is drawn after the hands so it covers where they meet, and the
    ''' lens comes last so its highlight lies over everything.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        ' The first paint can happen before any resize has set a region, so the clipping ellipse
        ' is created here in that case.
        If Me.Region Is Nothing Then ShapeMe()
        DrawBody(e.Graphics)
        If m_VisibleParts.Decals Then DrawDecals(e.Graphics)
        If m_VisibleParts.Numerals Then DrawNumerals(e.Graphics)
        DrawHands(e.Graphics)
        DrawPin(e.Graphics)
        If m_VisibleParts.Lens Then DrawLens(e.Graphics)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' The elliptical region depends on Width and Height, so it is rebuilt on every resize.
        ShapeMe()
    End Sub

    ''' <summary>
    ''' Clips the control to the ellipse that fills its bounds, so the corners outside the circle
    ''' are neither drawn nor hit-tested.
    ''' </summary>
    Public Overridable Sub ShapeMe()
        Dim GPl As New Drawing2D.GraphicsPath
        GPl.AddEllipse(0, 0, Me.Width, Me.Height)
        Dim OldRegion As Region = Me.Region
        Me.Region = New Region(GPl)
        GPl.Dispose()
        ' The old region is disposed only after the new one is assigned, so the control never
        ' refers to a disposed region.
        If OldRegion IsNot Nothing Then OldRegion.Dispose()
    End Sub

    Protected Overridable Sub DrawBody(ByVal g As Graphics)
        ' At 96x96 this gives ScreenRect (1,1,94,94). Each inset of CInt(96*0.04)=4 then gives
        ' RimRect (5,5,86,86) and BezelRect (9,9,78,78).
        Dim BodyRect As New Rectangle(1, 1, Me.Width - 2, Me.Height - 2)
        Dim BezelRect, ScreenRect, RimRect As Rectangle
        ScreenRect = BodyRect
        BodyRect.Inflate(- CInt(Me.Width * 0.04), - CInt(Me.Height * 0.04))
        RimRect = BodyRect
        BodyRect.Inflate(- CInt(Me.Width * 0.04), - CInt(Me.Height * 0.04))
        BezelRect = BodyRect

        Dim BodyColor1 As Color = ControlPaint.Light(m_BodyColor)
        Dim BodyColor2 As Color = ControlPaint.Dark(m_BodyColor)
        Dim BodyColor3 As Color = ControlPaint.DarkDark(m_BodyColor)

        ' A single brush, bounded by the final BezelRect, is reused for every layer. Only its
        ' LinearColors change between fills, so every ring shares the same diagonal gradient
        ' direction.
        Dim LGB As New Drawing2D.LinearGradientBrush(BodyRect, Me.Parent.BackColor, Me.Parent.BackColor, Drawing2D.LinearGradientMode.ForwardDiagonal)
        Dim GP As New Drawing2D.GraphicsPath

        If m_VisibleParts.Frame Then
            ' Paths use alternate filling, so an ellipse inside the full rectangle fills only the
            ' corners outside the ellipse. Those corners are painted in the parent's background
            ' colour.
            GP.AddEllipse(2, 2, Me.Width - 4, Me.Height - 4)
            GP.AddRectangle(New Rectangle(0, 0, Me.Width, Me.Height))
            g.FillPath(LGB, GP)

            GP.Reset()
            ' Two nested ellipses fill as a ring. This ring, from bezel out to screen edge, is
            ' shaded light to dark.
            GP.AddEllipse(BezelRect)
            GP.AddEllipse(ScreenRect)
            LGB.LinearColors = New Color() {BodyColor1, BodyColor2}
            g.FillPath(LGB, GP)

            GP.Reset()
            ' The inner ring, from bezel to rim, runs from the darkest shade to light, which makes
            ' the frame look bevelled.
            GP.AddEllipse(BezelRect)
            GP.AddEllipse(RimRect)
            LGB.LinearColors = New Color() {BodyColor3, BodyColor1}
            g.FillPath(LGB, GP)

            GP.Reset()
            ' At 96x96 ScreenRect shrinks by 3 to (4,4,88,88) and RimRect by 1 to (6,6,84,84). The
            ' ring between them is filled with the plain body colour.
            ScreenRect.Inflate(- CInt(Me.Width * 0.03), - CInt(Me.Height * 0.03))
            RimRect.Inflate(- CInt(Me.Width * 0.01), - CInt(Me.Height * 0.01))
            GP.AddEllipse(RimRect)
            GP.AddEllipse(ScreenRect)
            LGB.LinearColors = New Color() {m_BodyColor, m_BodyColor}
            g.FillPath(LGB, GP)
        Else
            ' Without a frame, the face fills the whole control.
            BezelRect = New Rectangle(0, 0, Me.Width, Me.Height)
        End If

        ' A background image, when present, replaces the shaded face. The face gradient runs from
        ' dark to light BackColor.
        If Me.BackgroundImage Is Nothing Then
            LGB.LinearColors = New Color() {ControlPaint.Dark(BackColor), ControlPaint.Light(BackColor)}
            GP.Reset()
            GP.AddEllipse(BezelRect)
            g.FillPath(LGB, GP)
        End If


        GP.Dispose()
        LGB.Dispose()
    End Sub

    Protected Overridable Sub DrawDecals(ByVal g As Graphics)
        ' The Doubles are rounded when the Point is built, so at 96x96 the inset is 2 pixels.
        Dim MinuteTop As New Point(Me.Width * 0.02, Me.Height * 0.02)
        Dim DecalRect As New Rectangle(MinuteTop.X, MinuteTop.Y, Me.Width - (MinuteTop.X * 2), Me.Height - (MinuteTop.Y * 2))
        If m_VisibleParts.Frame Then
            ' At 96x96 with a frame, DecalRect becomes (7,7,82,82), so Center is (48,48).
            DecalRect.Inflate(- CInt(Me.Width * 0.05), - CInt(Me.Height * 0.05))
        End If
        Dim Center As New Point(DecalRect.X + DecalRect.Width \ 2, DecalRect.Y + DecalRect.Height \ 2)

        Dim m_Pen As Pen = New Pen(Me.ForeColor)
        ' Sixty ticks, 6 degrees apart. Subtracting 90 degrees puts i=60 at twelve o'clock and
        ' i=15 at three, since screen Y grows downward.
        For i As Integer = 1 To 60
            ' The radius is computed as (Width - Left)/2. For the framed 96x96 case that is
            ' (82-7)/2 = 37.5 pixels.
            Dim OuterX As Single = (DecalRect.Width - DecalRect.Left) / 2 * Math.Cos((Math.PI / 180) * (6 * i - 90)) + Center.X
            Dim OuterY As Single = (DecalRect.Height - DecalRect.Top) / 2 * Math.Sin((Math.PI / 180) * (6 * i - 90)) + Center.Y
            Dim InnerX, InnerY As Single
            ' Every fifth tick marks an hour. Its inner end sits 6 pixels in from the outer end,
            ' against 2 pixels for minute ticks.
            If i Mod 5 = 0 Then
                InnerX = (DecalRect.Width - 12 - DecalRect.Left) / 2 * Math.Cos((Math.PI / 180) * (6 * i - 90)) + Center.X
                InnerY = (DecalRect.Height - 12 - DecalRect.Top) / 2 * Math.Sin((Math.PI / 180) * (6 * i - 90)) + Center.Y
            Else
                InnerX = (DecalRect.Width - 4 - DecalRect.Left) / 2 * Math.Cos((Math.PI / 180) * (6 * i - 90)) + Center.X
                InnerY = (DecalRect.Height - 4 - DecalRect.Top) / 2 * Math.Sin((Math.PI / 180) * (6 * i - 90)) + Center.Y
            End If
            g.DrawLine(m_Pen, OuterX, OuterY, InnerX, InnerY)
        Next

        m_Pen.Dispose()
    End Sub

    Protected Overridable Sub DrawNumerals(ByVal g As Graphics)
        ' Moves the numerals inward by about one font height, so their text stays inside the ring
        ' of ticks.
        Dim FontOffset As Integer = Me.Font.SizeInPoints * 1.1
        Dim NumeralsTop As New Point(CInt(Me.Width * 0.02) + FontOffset, CInt(Me.Height * 0.02) + FontOffset)
        Dim NumeralRect As New Rectangle(NumeralsTop.X, NumeralsTop.Y, Me.Width - (NumeralsTop.X * 2), Me.Height - (NumeralsTop.Y * 2))
        If m_VisibleParts.Frame Then
            NumeralRect.Inflate(- CInt(Me.Width * 0.05), - CInt(Me.Height * 0.05))
        End If
        ' Numerals are centred on the control itself, not on NumeralRect.
        Dim Center As New Point(Me.Width \ 2, Me.Height \ 2)

        Dim m_Brush As New SolidBrush(Me.ForeColor)

        Dim SF As New StringFormat
        SF.Alignment = StringAlignment.Center
        SF.LineAlignment = StringAlignment.Center
        ' Only 3, 6, 9 and 12 are drawn, at 30 degrees per hour. 3 lands at 0 degrees (right), 6
        ' at 90 (bottom), 9 at 180 and 12 at 270 (top).
        For i As Integer = 3 To 12 Step 3
            Dim TextX As Single = (NumeralRect.Width - NumeralRect.Left) / 2 * Math.Cos((Math.PI / 180) * (30 * i - 90)) + Center.X
            Dim TextY As Single = (NumeralRect.Height - NumeralRect.Top) / 2 * Math.Sin((Math.PI / 180) * (30 * i - 90)) + Center.Y
            g.DrawString(CStr(i), Me.Font, m_Brush, TextX, TextY, SF)
        Next
        m_Brush.Dispose()
        SF.Dispose()
    End Sub

    Protected Overridable Sub DrawHands(ByVal g As Graphics)
        Dim Center As New Point(Me.Width \ 2, Me.Height \ 2)
        ' Hand lengths scale with the shorter side, so the hands stay inside a non-square clock.
        Dim Size As Single = Me.Width
        If Me.Width > Me.Height Then Size = Me.Height
        Dim HandScale As Double

        ' The alarm time is parsed and the pen created even when the alarm hand is hidden. The pen
        ' is then reused for the other hands.
        Dim T As Date = CDate(m_AlarmTime)
        Dim m_pen As New Pen(m_HandColor.Alarm)
        ' The alarm hand uses hours plus fractions. For example, 07:30:00 gives 7.5, and 30*7.5-90
        ' = 135 degrees, pointing down-left between 7 and 8. Hours from 13 to 23 wrap because
        ' angles repeat every 360 degrees.
        Dim TimeValue As Single = T.Hour + (T.Minute / 60) + (T.Second / 3600)
        ' At 96x96 with a frame, the hour and alarm hands are 24 pixels long and the minute and
        ' second hands 38.4.
        HandScale = Size * 0.3
        If m_VisibleParts.Frame Then HandScale = Size * 0.25
        If m_VisibleParts.Alarm_Hand Then
            Dim X1 As Single = HandScale * Math.Cos((Math.PI / 180) * (30 * TimeValue - 90)) + Center.X
            Dim Y1 As Single = HandScale * Math.Sin((Math.PI / 180) * (30 * TimeValue - 90)) + Center.Y
            g.DrawLine(m_pen, X1, Y1, Center.X, Center.Y)
        End If


        T = CDate(m_DisplayTime)
        If m_VisibleParts.Frame Then HandScale = Size * 0.25 Else HandScale = Size * 0.3
        ' The same pen is recoloured and widened for each hand: 3 pixels for hours, 2 for minutes,
        ' 1 for seconds and the alarm.
        m_pen.Color = m_HandColor.Hour
        m_pen.Width = 3
        If m_VisibleParts.Hour_Hand Then
            ' The hour hand ignores seconds and moves on as the minutes advance.
            TimeValue = T.Hour + (T.Minute / 60)
            Dim X1 As Single = HandScale * Math.Cos((Math.PI / 180) * (30 * TimeValue - 90)) + Center.X
            Dim Y1 As Single = HandScale * Math.Sin((Math.PI / 180) * (30 * TimeValue - 90)) + Center.Y
            g.DrawLine(m_pen, X1, Y1, Center.X, Center.Y)
        End If

        If m_VisibleParts.Frame Then HandScale = Size * 0.4 Else HandScale = Size * 0.45
        m_pen.Color = m_HandColor.Minute
        m_pen.Width = 2
        If m_VisibleParts.Minute_Hand Then
            ' The minute hand moves at 6 degrees per minute, plus a fraction for the seconds.
            TimeValue = T.Minute + (T.Second / 60)
            Dim X1 As Single = HandScale * Math.Cos((Math.PI / 180) * (6 * TimeValue - 90)) + Center.X
            Dim Y1 As Single = HandScale * Math.Sin((Math.PI / 180) * (6 * TimeValue - 90)) + Center.Y
            g.DrawLine(m_pen, X1, Y1, Center.X, Center.Y)
        End If

        If m_VisibleParts.Frame Then HandScale = Size * 0.4 Else HandScale = Size * 0.45
        m_pen.Color = m_HandColor.Second
        m_pen.Width = 1
        If m_VisibleParts.Second_Hand Then
            ' The second hand uses whole seconds only, so it jumps from one tick to the next.
            Dim X1 As Single = HandScale * Math.Cos((Math.PI / 180) * (6 * T.Second - 90)) + Center.X
            Dim Y1 As Single = HandScale * Math.Sin((Math.PI / 180) * (6 * T.Second - 90)) + Center.Y
            g.DrawLine(m_pen, X1, Y1, Center.X, Center.Y)

            ' Subtracting 270 instead of 90 turns the angle by 180 degrees. This draws a 12-pixel
            ' tail on the opposite side of the centre.
            X1 = 12 * Math.Cos((Math.PI / 180) * (6 * T.Second - 270)) + Center.X
            Y1 = 12 * Math.Sin((Math.PI / 180) * (6 * T.Second - 270)) + Center.Y
            g.DrawLine(m_pen, X1, Y1, Center.X, Center.Y)
        End If
        m_pen.Dispose()
    End Sub

    Protected Overridable Sub DrawPin(ByVal g As Graphics)
        Dim Center As New Point(Me.Width \ 2, Me.Height \ 2)
        ' A 12-pixel disc at the centre, filled in the second-hand colour.
        Dim PinRect As New Rectangle(Center.X - 6, Center.Y - 6, 12, 12)
        Dim SB As New SolidBrush(m_HandColor.Second)
        g.FillEllipse(SB, PinRect)
        SB.Dispose()
    End Sub

    Protected Overridable Sub DrawLens(ByVal g As Graphics)
        ' At 96x96 with a frame, the lens shrinks from (3,3,90,90) by CInt(6.72)=7 to
        ' (10,10,76,76).
        Dim Rc As New Rectangle(3, 3, Me.Width - 6, Me.Height - 6)
        If m_VisibleParts.Frame Then
            Rc.Inflate(- CInt(Me.Width * 0.07), - CInt(Me.Height * 0.07))
        End If
        Dim GP1 As New Drawing2D.GraphicsPath( _
            Drawing2D.FillMode.Winding)
        GP1.AddEllipse(Rc)
        GP1.CloseFigure()
        Dim PGB As New Drawing2D.PathGradientBrush(GP1)
        PGB.CenterColor = Color.WhiteSmoke
        ' A one-element SurroundColors array applies to every boundary point, so the edge of the
        ' lens is fully transparent.
        PGB.SurroundColors = New Color(0) {Color.Transparent}
        ' The bright centre is moved to 30% of the width and height, which places the highlight
        ' upper-left of the face.
        PGB.CenterPoint = New PointF(Me.Width * 0.3, Me.Height * 0.3)
        g.FillPath(PGB, GP1)
        PGB.Dispose()

        GP1.Dispose()
    End Sub
End Class

''' <summary>
''' Stores the four hand colours for one clock. Each setter does nothing when the value is
''' unchanged, and otherwise repaints the clock it was built with.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(EmptyStringConverter))> _
Public Class HandColors

    Private ParentControl As Control

    ''' <summary>
    ''' The control passed here receives the Invalidate call from every setter.
    ''' </summary>
    Sub New(ByVal parent As Control)
        ParentControl = parent
    End Sub

    ''' <summary>
    ''' Each DefaultValue attribute matches its field's starting colour, so the designer writes only
    ''' the colours that have been changed.
    ''' </summary>
    Dim m_Hour As Color = System.Drawing.Color.Coral
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Coral") _
    > Public Property Hour() As Color
        Get
            Return m_Hour
        End Get
        Set(ByVal Value As Color)
            If m_Hour.Equals(Value) Then Exit Property
            m_Hour = Value
            ParentControl.Invalidate()
        End Set
    End Property

    Dim m_Minute As Color = System.Drawing.Color.Coral
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Coral") _
    > Public Property Minute() As Color
        Get
            Return m_Minute
        End Get
        Set(ByVal Value As Color)
            If m_Minute.Equals(Value) Then Exit Property
            m_Minute = Value
            ParentControl.Invalidate()
        End Set
    End Property

    Dim m_Second As Color = System.Drawing.Color.Lavender
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Lavender") _
    > Public Property Second() As Color
        Get
            Return m_Second
        End Get
        Set(ByVal Value As Color)
            If m_Second.Equals(Value) Then Exit Property
            m_Second = Value
            ParentControl.Invalidate()
        End Set
    End Property

    Dim m_Alarm As Color = System.Drawing.Color.Red
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Red") _
    > Public Property Alarm() As Color
        Get
            Return m_Alarm
        End Get
        Set(ByVal Value As Color)
            If m_Alarm.Equals(Value) Then Exit Property
            m_Alarm = Value
            ParentControl.Invalidate()
        End Set
    End Property
   
End Class

''' <summary>
''' Boolean switches that OnPaint and the Draw methods consult before drawing each optional part.
''' Changing one repaints the owning control.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(EmptyStringConverter))> _
Public Class ClockParts

    Private ParentControl As Control

    Sub New(ByVal parent As Control)
        ParentControl = parent
    End Sub


    Dim b_Hour As Boolean = True
    <System.ComponentModel.DefaultValue(GetType(Boolean), "True") _
    > Public Property Hour_Hand() As Boolean
        Get
            Return b_Hour
        End Get
        Set(ByVal Value As Boolean)
            ' Skipping equal values avoids needless repaints. The same guard is in every setter of
            ' this class.
            If b_Hour.Equals(Value) then Exit Property
            b_Hour = Value
            ParentControl.Invalidate()
        End Set
    End Property

    Dim b_Minute As Boolean = True
    <System.ComponentModel.DefaultValue(GetType(Boolean), "True") _
    > Public Property Minute_Hand() As Boolean
        Get
            Return b_Minute
        End Get
        Set(ByVal Value As Boolean)
            If b_Minute.Equals(Value) then Exit Property
            b_Minute = Value
            ParentControl.Invalidate()
        End Set
    End Property

    Dim b_Second As Boolean = True
    <System.ComponentModel.DefaultValue(GetType(Boolean), "True") _
    > Public Property Second_Hand() As Boolean
        Get
            Return b_Second
        End Get
        Set(ByVal Value As Boolean)
            If b_Second.Equals(Value) then Exit Property
            b_Second = Value
            ParentControl.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The only part hidden by default. When shown, the alarm hand is drawn from AlarmTime.
    ''' </summary>
    Dim b_Alarm As Boolean = False
    <System.ComponentModel.DefaultValue(GetType(Boolean), "False") _
    > Public Property Alarm_Hand() As Boolean
        Get
            Return b_Alarm
        End Get
        Set(ByVal Value As Boolean)
            If b_Alarm.Equals(Value) then Exit Property
            b_Alarm = Value
            ParentControl.Invalidate()
        End Set
    End Property

    Dim b_Lens As Boolean = True
    <System.ComponentModel.DefaultValue(GetType(Boolean), "True") _
    > Public Property Lens() As Boolean
        Get
            Return b_Lens
        End Get
        Set(ByVal Value As Boolean)
            If b_Lens.Equals(Value) then Exit Property
            b_Lens = Value
            ParentControl.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Frame also changes geometry beyond the body: it shortens the hands and pulls the ticks,
    ''' numerals and lens inward.
    ''' </summary>
    Dim b_Frame As Boolean = True
    <System.ComponentModel.DefaultValue(GetType(Boolean), "True") _
    > Public Property Frame() As Boolean
        Get
            Return b_Frame
        End Get
        Set(ByVal Value As Boolean)
            If b_Frame.Equals(Value) then Exit Property
            b_Frame = Value
            ParentControl.Invalidate()
        End Set
    End Property

    Dim b_Decals As Boolean = True
    <System.ComponentModel.DefaultValue(GetType(Boolean), "True") _
    > Public Property Decals() As Boolean
        Get
            Return b_Decals
        End Get
        Set(ByVal Value As Boolean)
            If b_Decals.Equals(Value) then Exit Property
            b_Decals = Value
            ParentControl.Invalidate()
        End Set
    End Property

    Dim b_Numerals As Boolean = True
    <System.ComponentModel.DefaultValue(GetType(Boolean), "True") _
    > Public Property Numerals() As Boolean
        Get
            Return b_Numerals
        End Get
        Set(ByVal Value As Boolean)
            If b_Numerals.Equals(Value) then Exit Property
            b_Numerals = Value
            ParentControl.Invalidate()
        End Set
    End Property

End Class

''' <summary>
''' Lets the property grid expand HandColor and VisibleParts into their members.
''' </summary>
Friend Class EmptyStringConverter
    Inherits System.ComponentModel.ExpandableObjectConverter

    Public Overrides Function ConvertTo(ByVal context As _
       System.ComponentModel.ITypeDescriptorContext, ByVal culture _
       As System.Globalization.CultureInfo, ByVal value As Object, _
       ByVal destinationType As Type) As Object
        ' Any conversion to String gives empty text, so the collapsed grid row shows a blank value
        ' instead of a type name.
        If destinationType Is GetType(String) Then
            Return ""
        End If
        Return MyBase.ConvertTo(context, culture, value, _
          destinationType)
    End Function

    Public Overrides Function GetPropertiesSupported(ByVal context _
       As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetProperties(ByVal context As _
       System.ComponentModel.ITypeDescriptorContext, ByVal value As _
       Object, ByVal attributes() As System.Attribute) As _
       System.ComponentModel.PropertyDescriptorCollection

        ' ClockParts members are listed in the fixed order given below. HandColors keeps the base
        ' class's ordering.
        If context.PropertyDescriptor.PropertyType.Name.Equals("ClockParts") then
        Return System.ComponentModel.TypeDescriptor.GetProperties( _
        GetType(ClockParts), attributes).Sort( _
        New String() {"Alarm_Hand", "Hour_Hand", "Minute_Hand", "Second_Hand", "Lens", "Frame", "Numerals", "Decals"})
        Else
        Return MyBase.GetProperties(context, value, attributes)
        End If

    End Function

End Class

''' <summary>
''' Controls how the clock appears and starts out in the Windows Forms designer.
''' </summary>
Friend Class ClockDesigner
    Inherits System.Windows.Forms.Design.ControlDesigner

    Protected Overrides Sub PreFilterProperties(ByVal properties As System.Collections.IDictionary)
        ' Removing these entries hides the properties from the designer's grid at design time.
        properties.Remove("Enabled")
        properties.Remove("AutoScroll")
        properties.Remove("AutoScrollMargin")
        properties.Remove("AutoScrollMinSize")
        properties.Remove("RightToLeft")

    End Sub
    Public Overrides Sub OnSetComponentDefaults()
        ' Runs when a new clock is placed in the designer. PowderBlue matches the default that
        ' ShouldSerializeForeColor and ResetForeColor assume.
        Me.Control.ForeColor = System.Drawing.Color.PowderBlue
    End Sub

End Class
