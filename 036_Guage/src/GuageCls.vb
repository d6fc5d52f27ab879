' Draws a round dial gauge straight into a Bitmap, one pixel at a time with SetPixel. DrawGuage
' paints the background, rings and a fixed arc, then DrawTickMarks and DrawNeedle add marks and a
' needle to the same image. The private fields hold the centre, diameter, colours, angle range and
' direction that every draw call shares. ResetDefaults fills them at construction, and the
' properties or the optional arguments change them. DrawGuage must run first, because it stores
' the bitmap the tick and needle methods draw on. Angles are in degrees: 0 points toward larger y,
' positive angles turn toward larger x, CW mirrors them and ZeroOffset rotates the needle, ticks
' and arc.
Imports System.Drawing
Public Class GuageCls

    'Declare Private variables

    Private GBGcolor As String
    Private GBGsolidFill As Boolean
    Private GDiameter As Integer
    ''' <summary>
    ''' Holds the last bitmap passed to DrawGuage; DrawNeedle and DrawTickMarks take no bitmap of
    ''' their own and draw here.
    ''' </summary>
    Private GBitmap As Object
    Private GIncreaseDirection As String
    Private GNeedleColor As String
    Private GNeedleLength As Integer
    ''' <summary>
    ''' Needle sweep limits in degrees, exposed as GuageMaxValue and GuageMinValue; a maximum at or
    ''' below the minimum is read as wrapping past 360.
    ''' </summary>
    Private GNeedleMaxAngle As Single
    Private GNeedleMinAngle As Single
    Private GNeedleWidth As Integer
    Private GXctr As Integer
    Private GYctr As Integer
    ''' <summary>
    ''' ResetDefaults never sets this, so it starts at the Integer default of 0 and keeps any value
    ''' from GuageZeroOffset across resets.
    ''' </summary>
    Private GZeroOffset As Integer

    '******************************************
    '************* P U B L I C *****************
    '******************************************

    '************** DrawGuage ***************
    'Draws a Guage's ring, background, and plate.
    'Maximum size is a function of the bitmap size

    Public Sub DrawGuage(ByRef MyBitmap As System.Drawing.Bitmap, _
                          Optional ByVal Xctr As Integer = 0, _
                          Optional ByVal Yctr As Integer = 0, _
                          Optional ByVal Diameter As Integer = 0, _
                          Optional ByVal BGcolor As String = "")

        Dim i As Integer
        ' Stores the bitmap for later needle and tick calls. Below, only positive numbers and
        ' non-empty strings replace the stored values, and the replacements are kept, so later
        ' calls use the same centre and size.
        GBitmap = MyBitmap
        'Update the default values if the user passed them

        If Xctr > 0 Then GXctr = Xctr
        If Yctr > 0 Then GYctr = Yctr
        If Diameter > 0 Then GDiameter = Diameter
        If BGcolor <> "" Then GBGcolor = BGcolor

        'Create the background

        If GBGsolidFill Then
            'Solid background
            GFill_Circle(MyBitmap, GXctr, GYctr, GDiameter - 15, GBGcolor)
        Else
            ' Non-solid background: 90 rays, one every 4 degrees, each from radius 4 out to
            ' Diameter\2-8 (67 for the default 150), width 2 and with no zero offset.
            For i = 4 To 360 Step 4
                GDrawRay(MyBitmap, GXctr, GYctr, i, 4, GDiameter \ 2 - 8, GBGcolor, 2)
            Next i
        End If

        'Draw Circles

        GDrawCircle(MyBitmap, GXctr, GYctr, GDiameter, "Black")
        ' With diameter 150 the rings fall at radius 74 and 73 (black), 72 to 70 (BurlyWood) and
        ' 70.5 and 69.5 before rounding (black), because GDrawCircle starts at D/2-1 and steps
        ' inward; the solid fill of diameter 135 reaches radius 67.
        GDrawCircle(MyBitmap, GXctr, GYctr, GDiameter - 4, "BurlyWood", 3)
        GDrawCircle(MyBitmap, GXctr, GYctr, GDiameter - 7, "Black")

        'Draw Arc
        GDraw_Pie(MyBitmap, GXctr, GYctr, 300, 120, 20, 40, "Purple", GZeroOffset)


    End Sub

    '******************* DrawNeedle **************************

    Public Sub DrawNeedle(Optional ByVal PercentOfTotal As Single = 0, _
                           Optional ByVal NeedleWidth As Integer = 3, _
                           Optional ByVal NeedleLength As Integer = 0, _
                           Optional ByVal NeedleColor As String = "")


        Dim TEndAngle As Single
        Dim TAngle As Single

        'Update needle properties

        If NeedleLength > 0 Then GNeedleLength = NeedleLength
        If NeedleColor <> "" Then GNeedleColor = NeedleColor
        ' NeedleWidth defaults to 3, not 0, so a call that omits it sets the width back to 3.
        If NeedleWidth > 0 Then GNeedleWidth = NeedleWidth

        ' Writes the checked name back, so an unknown colour name becomes Black for good, not just
        ' for this draw.
        GNeedleColor = Verify_Color_Name(GNeedleColor)
        'Calculate needle angle
        TEndAngle = GNeedleMaxAngle
        ' A maximum at or below the minimum wraps: min 300 and max 60 give an end of 420, a 120
        ' degree span.
        If TEndAngle <= GNeedleMinAngle Then TEndAngle = TEndAngle + 360
        ' Percent maps linearly onto the span: with min 300, max 60 and 50 percent, 120*0.5+300 =
        ' 360. Values outside 0 to 100 are not clamped.
        TAngle = CSng((TEndAngle - GNeedleMinAngle) * (PercentOfTotal * 0.01)) + GNeedleMinAngle

        ' CW mirrors the angle, so the default 0 to 360 range at 25 percent gives 90 for CCW and
        ' 270 for CW; GDrawRay adds GZeroOffset after this mirroring.
        If GIncreaseDirection = "CW" Then TAngle = 360 - TAngle
        'Draw the guage needle
        GDrawRay(GBitmap, GXctr, GYctr, TAngle, 0, GNeedleLength, GNeedleColor, GNeedleWidth, GZeroOffset)


    End Sub

    '************************ DrawTickMarks ***************************

    Public Sub DrawTickMarks(ByVal TickCount As Integer, _
                             ByVal TicksStartAngle As Single, _
                             ByVal TicksEndAngle As Single, _
                             Optional ByVal TickMarkWidth As Integer = 1, _
                             Optional ByVal TickMarkLength As Integer = 10, _
                             Optional ByVal TickColor As String = "Black")

        Dim TAngle As Single
        Dim TEndAngle As Single
        Dim TAngleIncrement As Single
        Dim TMarkStart As Integer
        Dim TMarkEnd As Integer
        Dim i As Integer

        TEndAngle = TicksEndAngle
        If TEndAngle <= TicksStartAngle Then TEndAngle = TEndAngle + 360
        ' Dividing by TickCount-1 puts the first and last marks on the start and end angles: 5
        ' ticks from 0 to 180 step 45. Equal start and end become a full 360, so the last tick
        ' lands on the first.
        TAngleIncrement = (TEndAngle - TicksStartAngle) / (TickCount - 1)
        ' Marks end 10 pixels inside the gauge radius: diameter 150 gives 65, and the default
        ' length 10 starts them at 55.
        TMarkEnd = GDiameter \ 2 - 10
        TMarkStart = TMarkEnd - TickMarkLength
        TAngle = TicksStartAngle

        ' CW starts at the mirrored angle and steps backwards: 0 to 180 with 5 ticks gives 360,
        ' 315, 270, 225, 180.
        If GIncreaseDirection = "CW" Then
            TAngle = 360 - TicksStartAngle
            TAngleIncrement = TAngleIncrement * -1
        End If
        For i = 1 To TickCount
            GDrawRay(GBitmap, GXctr, GYctr, TAngle, TMarkStart, TMarkEnd, TickColor, TickMarkWidth, GZeroOffset)
            TAngle = TAngle + TAngleIncrement
        Next i


    End Sub

    '******************************************
    '********** P R I V A T E *****************
    '******************************************

    '************************* GDrawCircle **********************

    Private Sub GDrawCircle(ByRef MyBitmap As System.Drawing.Bitmap, _
                               ByVal Xctr As Integer, _
                               ByVal Yctr As Integer, _
                               ByVal CircleDiameter As Integer, _
                               Optional ByVal LineColor As String = "Black", _
                               Optional ByVal LineWidth As Integer = 2)


        Dim i As Integer
        Dim x As Integer
        Dim y As Integer
        Dim LineRadius As Double
        Dim Angle As Double
        Dim BitLine As Integer
        Dim newcolor As System.Drawing.Color


        ' Unknown names fall back to Black before conversion, as in the other drawing helpers.
        LineColor = Verify_Color_Name(LineColor)
        newcolor = Color.FromName(LineColor)

        ' One pixel is taken off half the diameter, and each extra line width steps one pixel
        ' inward, so a thicker ring grows toward the centre.
        LineRadius = CircleDiameter / 2 - 1 'Calculate the radius

        'Draw the circle with a plot.pixel

        For BitLine = 0 To (LineWidth - 1)
            ' One point per whole degree, 361 per pass with 360 repeating 0; the constant turns
            ' degrees into radians.
            For i = 0 To 360
                Angle = i * 0.0174532925199433
                x = CInt((LineRadius - BitLine) * Math.Sin(Angle)) + Xctr
                y = CInt((LineRadius - BitLine) * Math.Cos(Angle)) + Yctr
                ' Points off the image are skipped, because SetPixel throws for coordinates
                ' outside the bitmap.
                If x < MyBitmap.Width AndAlso y < MyBitmap.Height AndAlso x >= 0 AndAlso _
                y >= 0 Then
                    MyBitmap.SetPixel(x, y, newcolor)
                End If
            Next i
        Next BitLine
    End Sub

    '************************************ GDrawPie *****************
    Private Sub GDraw_Pie(ByRef MyBitmap As System.Drawing.Bitmap, _
                             ByVal Xctr As Integer, _
                             ByVal Yctr As Integer, _
                             ByVal StartAngle As Integer, _
                             ByVal DegreesSweep As Integer, _
                             ByVal InnerRadius As Integer, _
                             ByVal OutterRadius As Integer, _
                             Optional ByVal LineColor As String = "White", _
                             Optional ByVal ZeroOffset As Integer = 0)


        Dim Angle As Double
        Dim j As Integer
        Dim Z As Integer
        Dim x As Integer
        Dim y As Integer
        Dim BitLine As Integer
        Dim newcolor As System.Drawing.Color

        LineColor = Verify_Color_Name(LineColor)
        newcolor = Color.FromName(LineColor)

        StartAngle = StartAngle + ZeroOffset
        ' Mod keeps the sum under 360, but a negative offset can leave it negative, which Sin and
        ' Cos still handle.
        StartAngle = StartAngle Mod 360 'Keep the startangle from overflowing
        ' Radii given in either order are swapped so the loop below runs from the smaller to the
        ' larger.
        If InnerRadius > OutterRadius Then
            Z = InnerRadius
            InnerRadius = OutterRadius
            OutterRadius = Z
        End If
        'Draw the pie with a plot.pixel
        For j = StartAngle To StartAngle + DegreesSweep - 1
            ' The angle may pass 360: the DrawGuage call runs 300 to 419, which Sin and Cos treat
            ' as 300 through 59, a band centred on 0, straight below the centre.
            Angle = j * 0.0174532925199433
            ' Every radius from inner to outer inclusive is plotted, so the band is solid; 20 to
            ' 40 makes it 21 pixels deep.
            For BitLine = InnerRadius To OutterRadius
                x = CInt(BitLine * Math.Sin(Angle)) + Xctr
                y = CInt(BitLine * Math.Cos(Angle)) + Yctr
                If x < MyBitmap.Width AndAlso y < MyBitmap.Height AndAlso x >= 0 AndAlso y >= 0 Then
                    MyBitmap.SetPixel(x, y, newcolor)
                End If
            Next BitLine
        Next j
    End Sub

    '************************* GDrawRay ******************

    Private Sub GDrawRay(ByRef MyBitmap As System.Drawing.Bitmap, _
                            ByVal Xctr As Integer, _
                            ByVal Yctr As Integer, _
                            ByVal AngleInDegrees As Double, _
                            ByVal StartLen As Integer, _
                            ByVal EndLen As Integer, _
                            Optional ByVal LineColor As String = "White", _
                            Optional ByVal LineWidth As Integer = 1, _
                            Optional ByVal ZeroOffset As Integer = 0)

        Dim dx As Integer
        Dim dy As Integer
        Dim Angle As Double
        Dim len As Integer
        Dim BitLine As Integer
        Dim newcolor As System.Drawing.Color
        Dim x As Integer
        Dim y As Integer

        LineColor = Verify_Color_Name(LineColor)
        newcolor = Color.FromName(LineColor)

        'Draw the ray

        AngleInDegrees = AngleInDegrees + ZeroOffset
        ' Mod keeps the sign of the left operand, so 360 is added back: 420 becomes 60, and -60 becomes 300.
        AngleInDegrees = ((AngleInDegrees Mod 360) + 360) Mod 360
        Angle = AngleInDegrees * 0.0174532925199433

        ' Between 45 and 135 or 225 and 315 the ray runs mostly along x, so its extra width is
        ' laid side by side in y; otherwise it runs mostly along y and the width goes in x.
        If (AngleInDegrees > 45 And AngleInDegrees < 135) OrElse (AngleInDegrees > 225 And AngleInDegrees < 315) Then
            dy = 1
            ' Unary minus binds before integer division, so width 3 starts at -1 and draws offsets
            ' -1, 0, 1, while width 4 draws -2 to 1.
            Yctr = Yctr + -LineWidth \ 2
        Else
            dx = 1
            Xctr = Xctr + -LineWidth \ 2
        End If
        For BitLine = 1 To LineWidth
            ' StartLen lets a ray begin away from the centre, as the tick marks and background
            ' rays do; a StartLen above EndLen draws nothing.
            For len = StartLen To EndLen
                x = CInt(len * Math.Sin(Angle)) + Xctr
                y = CInt(len * Math.Cos(Angle)) + Yctr
                If x < MyBitmap.Width AndAlso y < MyBitmap.Height AndAlso x >= 0 AndAlso y >= 0 Then
                    MyBitmap.SetPixel(x, y, newcolor)
                End If
            Next len
            Xctr = Xctr + dx
            Yctr = Yctr + dy
        Next BitLine

    End Sub

    '********************************** GFill_Circle *************************

    Private Sub GFill_Circle(ByRef MyBitmap As System.Drawing.Bitmap, _
                               ByVal Xctr As Integer, _
                               ByVal Yctr As Integer, _
                               ByVal Diameter As Integer, _
                               Optional ByVal FillColor As String = "LightBlue")
        Dim dx As Integer
        Dim dy As Integer
        Dim X1 As Integer
        Dim X2 As Integer
        Dim z As Integer
        Dim LineRadius As Integer
        Dim newcolor As System.Drawing.Color

        FillColor = Verify_Color_Name(FillColor)
        newcolor = Color.FromName(FillColor)


        'Fill a circle.
        'Calculate radius of circle to fill

        LineRadius = Diameter \ 2

        ' Each row dy from 0 to the radius is filled and mirrored above and below the centre, so
        ' row 0 is painted twice.
        For dy = 0 To LineRadius
            For z = 1 To LineRadius
                ' dx is an Integer, so the distance is rounded; the scan stops at the first z
                ' whose rounded distance passes the radius, then steps back one.
                dx = Math.Sqrt((dy ^ 2) + (z ^ 2))
                If dx > LineRadius Then
                    z = z - 1
                    Exit For
                End If
            Next
            ' When no z passes the radius, the For loop leaves z at radius+1, so it is cut back.
            ' With radius 67, row 0 spans Xctr-67 to Xctr+67, and row 67 stops at z 9 (sqrt of
            ' 4570 rounds to 68), giving Xctr-8 to Xctr+8.
            If z > LineRadius Then z = LineRadius
            X1 = Xctr + z
            X2 = Xctr - z
            For z = X2 To X1
                MyBitmap.SetPixel(z, Yctr + dy, newcolor)
                MyBitmap.SetPixel(z, Yctr - dy, newcolor)
            Next
        Next


    End Sub

    '****************************************** Properties ************************

    Public Property GuageBackGroundColor() As String

        Get
            GuageBackGroundColor = GBGcolor
        End Get


        Set(ByVal value As String)
            GBGcolor = value
        End Set

    End Property

    ''' <summary>
    ''' True makes DrawGuage fill the background with GFill_Circle, False draws it as rays;
    ''' ResetDefaults sets True.
    ''' </summary>
    Public Property GuageBackGroundSolid() As Boolean

        Get
            'Return State of background solid fill
            GuageBackGroundSolid = GBGsolidFill
        End Get

        Set(ByVal value As Boolean)
            'Set the solid fill flag for the background
            GBGsolidFill = value
        End Set

    End Property


    Public Property GuageDiameter() As Integer

        Get
            GuageDiameter = GDiameter
        End Get

        Set(ByVal value As Integer)
            GDiameter = value
        End Set

    End Property

    Public Property GuageIncreaseDirection() As String

        Get
            GuageIncreaseDirection = GIncreaseDirection
        End Get

        Set(ByVal value As String)
            ' Uppercased first so that cw matches the exact "CW" test in DrawNeedle and
            ' DrawTickMarks; any other text shows a message box and keeps the old direction.
            value = UCase$(value)
            If value = "CW" OrElse value = "CCW" Then
                GIncreaseDirection = value
            Else
                MsgBox("Error. Value must be CW or CCW", MsgBoxStyle.Exclamation, "GuageIncreaseDirection")
            End If
        End Set


    End Property


    ''' <summary>
    ''' Reads and writes the needle's end angle in degrees, stored as Single and rounded to Integer
    ''' when read.
    ''' </summary>
    Public Property GuageMaxValue() As Integer

        Get
            GuageMaxValue = GNeedleMaxAngle
        End Get

        Set(ByVal value As Integer)
            GNeedleMaxAngle = value
        End Set

    End Property

    ''' <summary>
    ''' Reads and writes the needle's start angle in degrees, the angle shown at 0 percent.
    ''' </summary>
    Public Property GuageMinValue() As Integer

        Get
            GuageMinValue = GNeedleMinAngle
        End Get

        Set(ByVal value As Integer)
            GNeedleMinAngle = value
        End Set

    End Property

    ''' <summary>
    ''' Stored without a check; DrawNeedle replaces an unknown name with Black on its next call.
    ''' </summary>
    Public Property GuageNeedleColor() As String

        Get
            GuageNeedleColor = GNeedleColor
        End Get

        Set(ByVal value As String)
            GNeedleColor = value
        End Set

    End Property


    Public Property GuageXctr() As Integer

        Get
            GuageXctr = GXctr

        End Get

        Set(ByVal value As Integer)

            GXctr = value
        End Set

    End Property


    Public Property GuageYctr() As Integer

        Get
            GuageYctr = GYctr

        End Get

        Set(ByVal value As Integer)
            GYctr = value

        End Set

    End Property

    ''' <summary>
    ''' Degrees added to needle, tick and arc angles inside GDrawRay and GDraw_Pie; the non-solid
    ''' background rays are drawn without it.
    ''' </summary>
    Public Property GuageZeroOffset() As Integer
        Get
            GuageZeroOffset = GZeroOffset
        End Get

        Set(ByVal value As Integer)
            GZeroOffset = value
        End Set

    End Property

    Public Sub New()
        ResetDefaults()
    End Sub

    ''' <summary>
    ''' Leaves GZeroOffset and the stored bitmap as they are.
    ''' </summary>
    Public Sub ResetDefaults()

        'Resets all defaults to Guage control

        GBGcolor = "LightBlue"
        GBGsolidFill = True
        GDiameter = 150
        GIncreaseDirection = "CCW"
        GNeedleColor = "Black"
        GNeedleLength = 60
        GNeedleMaxAngle = 360
        GNeedleMinAngle = 0
        GNeedleWidth = 3
        GXctr = 100
        GYctr = 100

    End Sub
    ''' <summary>
    ''' Color.FromName returns a colour whose IsKnownColor is False for a name it does not know, so
    ''' such names come back as Black; DrawNeedle and every drawing helper pass their colours
    ''' through here.
    ''' </summary>
    Private Function Verify_Color_Name(ByVal LineColor As String) As String
        Dim newcolor As System.Drawing.Color

        newcolor = Color.FromName(LineColor)
        If Not CBool(newcolor.IsKnownColor) Then
            Return "Black"
        Else
            Return LineColor
        End If
    End Function

End Class
