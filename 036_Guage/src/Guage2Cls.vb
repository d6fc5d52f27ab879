Option Explicit On 
Imports System.Drawing
Imports System.Math


Public Class Guage2Cls

     '   ■■■ signifies a property to be passed between applications  ■■■
    Private GBGcolor As String = "Black"    '■■■
    Private GDiameter As Integer = 150      '■■■
    ''' <summary>
    ''' Held as Object so any control with CreateGraphics can be drawn on through late binding. This
    ''' file does not turn on Option Strict.
    ''' </summary>
    Private GForm As Object                 '■■■
    Private GTickColor As String = "White"  '■■■
    '
    Private GTicksEndAngle As Single = 20    '■■■ tick marks will end at this angle
    ''' <summary>
    ''' Angles are in degrees, measured clockwise from the positive x axis, because screen y grows
    ''' downward. With 160 to 20 the scale runs clockwise over the top.
    ''' </summary>
    Private GTicksStartAngle As Single = 160 '■■■ Azimuth of first ticK mark
    Private GTicksTotal As Integer = 20      '■■■number of graduations in the guage
    Private GXctr As Integer = 100          '■■■must be changed only when GBGcolor is black
    Private GYctr As Integer = 100          '■■■

    ' ----- PUBLIC METHODS

    Public Sub DrawGuage(ByRef MyForm As Object)
        Dim Angle As Single
        Dim AngleIncrement As Single
        Dim Len1 As Integer
        Dim Len2 As Integer
        Dim Tick As Integer

        ' Kept so DrawNeedle can draw on the same surface. Calling DrawNeedle first leaves this
        ' Nothing, and the failed call lands in the Catch in GDrawRay.
        GForm = MyForm
          'Draw three rings
        GDrawCircle(MyForm, GXctr, GYctr, GDiameter)
        GDrawCircle(MyForm, GXctr, GYctr, GDiameter - 4, "BurlyWood", 3)
        GDrawCircle(MyForm, GXctr, GYctr, GDiameter - 7, "White")

        ' These are 90 spokes in the background colour, 4 degrees apart and 5 wide. At radius 67
        ' (diameter 150) neighbouring spokes are about 4.7 px apart, so they nearly cover the
        ' inner disc.
        For Tick = 4 To 360 Step 4
            GDrawRay(MyForm, GXctr, GYctr, Tick, 4, (GDiameter \ 2) - 8, GBGcolor, 5)
        Next Tick

        Angle = GTicksEndAngle
        ' An end angle at or below the start wraps one turn. 160 to 20 becomes 160 to 380, a 220
        ' degree sweep.
        If Angle <= GTicksStartAngle Then Angle += 360

        ' Dividing by one less than the count puts the first and last ticks exactly on the start
        ' and end angles. 220 / 19 is about 11.58 degrees.
        AngleIncrement = (Angle - GTicksStartAngle) / (GTicksTotal - 1)
        Len1 = (GDiameter \ 2) - 10
        Len2 = Len1 - 10
        Angle = GTicksStartAngle
        For Tick = 1 To GTicksTotal
            GDrawRay(MyForm, GXctr, GYctr, Angle, Len2, Len1, GTickColor)
            Angle += AngleIncrement
        Next

    End Sub

    Public Sub DrawNeedle(Optional ByVal PercentOfTotal As Single = 0)
        Dim Angle As Single
        Dim Len1 As Integer

        ' The needle sits at start + sweep * percent / 100, so 50 gives 160 + 110 = 270, straight
        ' up. Values outside 0 to 100 are not clamped. Earlier needles are not erased.
        Angle = GTicksEndAngle
        If Angle <= GTicksStartAngle Then Angle += 360

        '   MUST BE USED ON THE SAME PICTUREBOX THAT THE GUAGE WAS DRAWN ON!
        '   Or
        '   The Guage Background color on the new picturebox must match the
        '   picture box that the Guage was drawn on.

        '
        '                  the % of the total x degrees of the Guage,
        '                  plus the starting angle of the Guage
        Angle = CType((Angle - GTicksStartAngle) * (PercentOfTotal * 0.01), Single) + GTicksStartAngle
        Len1 = (GDiameter \ 2) - 10
        '   0 as a starting radius makes a line toward the center
        GDrawRay(GForm, GXctr, GYctr, Angle, 0, Len1, "Yellow", 4)
    End Sub

    ' —————— Properties defined below

    Public Property GuageBackGroundColor() As String
        Get
            Return GBGcolor         'Name of the BackGround Color
        End Get
        Set(ByVal Value As String)
            GBGcolor = Value
        End Set
    End Property

    Public Property GuageTickColor() As String
        Get
            Return GTickColor
        End Get
        Set(ByVal Value As String)
            GTickColor = Value
        End Set
    End Property

    ' —————— Private methods are defined below

    Private Sub GDrawCircle(ByRef MyForm As Object, ByVal Xctr As Integer, ByVal Yctr As Integer, _
                            ByVal CircleDiameter As Integer, Optional ByVal LineColor As String = "Black", _
                            Optional ByVal LineWidth As Integer = 2)
        Dim R1 As Integer
        Dim S1 As Integer
        Dim C As Color
        Dim GP As Pen

        C = Color.FromName(LineColor)
        If C.IsKnownColor Then
            Debug.WriteLine(LineColor & " is KnownColor")
        Else
            Debug.WriteLine(LineColor & " is not KnownColor")
            C = Color.FromName("Black")
        End If

        R1 = Xctr - CircleDiameter \ 2
        S1 = Yctr - CircleDiameter \ 2
        GP = New Pen(C, LineWidth)

        With MyForm
            ' Drawing goes straight to the surface and is not retained, so a repaint of the
            ' control erases it.
            Using G As Graphics = .CreateGraphics
                G.DrawEllipse(GP, R1, S1, CircleDiameter, CircleDiameter)
            End Using
        End With
        GP.Dispose()
    End Sub

    Private Sub GDrawRay(ByRef MyForm As Object, ByVal Xctr As Integer, ByVal Yctr As Integer, _
                             ByVal AngleInDegrees As Double, ByVal StartLen As Integer, _
                                ByVal EndLen As Integer, Optional ByVal LineColor As String = "White", _
                                    Optional ByVal LineWidth As Integer = 2)
          '   Trig is usually done in Radians, not Degrees,
        Dim R1 As Integer
        Dim R2 As Integer
        Dim S1 As Integer
        Dim S2 As Integer
        Dim AngleInRadians As Double
        Dim C As Color
        Dim GP As Pen

        AngleInRadians = AngleInDegrees * (PI / 180)
        ' Adding sin to y and cos to x follows the clockwise screen convention.
        S1 = Yctr + CType(StartLen * Sin(AngleInRadians), Integer)
        S2 = Yctr + CType(EndLen * Sin(AngleInRadians), Integer)
        R1 = Xctr + CType(StartLen * Cos(AngleInRadians), Integer)
        R2 = Xctr + CType(EndLen * Cos(AngleInRadians), Integer)

        C = Color.FromName(LineColor)
        If C.IsKnownColor Then
            Debug.WriteLine(LineColor & " is KnownColor")
        Else
            Debug.WriteLine(LineColor & " is not KnownColor")
            C = Color.FromName("White")
        End If

        GP = New Pen(C, LineWidth)
        Try
            With MyForm
                Using G As Graphics = .CreateGraphics
                    G.DrawLine(GP, R1, S1, R2, S2)
                End Using
            End With
        Catch exc As Exception
            Dim ExcMsg As String
            Dim Loc As Integer
            ExcMsg = exc.ToString
            'Error displayed (if any) shows line number where error occured
            Loc = InStrRev(ExcMsg, "vb:line ")
            ' With no line info, Loc + 7 lies past the end and Mid returns an empty string.
            If Loc < 1 Then Loc = Len(ExcMsg)
            MsgBox(ExcMsg & vbCrLf & vbCrLf & "Error at line #" & _
              Mid(ExcMsg, Loc + 7) & vbCrLf & _
              "You probably haven't drawn a guage yet to put a needle on", _
               MsgBoxStyle.Exclamation, "Error")
        Finally
            GP.Dispose()
        End Try
    End Sub

    ' —————— Indirect Properties ———————————————————
    
    Public Property GuageDiameter() As Integer                  '■■■ 
        Get
            Return GDiameter
        End Get
        Set(ByVal Value As Integer)
            GDiameter = Value
        End Set
    End Property

    Public Property GuageXctr() As Integer                      '■■■
        Get
            Return GXctr
        End Get
        Set(ByVal Value As Integer)
            GXctr = Value
        End Set
    End Property

    Public Property GuageYctr() As Integer                      '■■■
        Get                                                     
            Return GYctr
        End Get
        Set(ByVal Value As Integer)
            GYctr = Value
        End Set
    End Property

End Class
