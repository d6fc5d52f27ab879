' A Windows Form that tries out several ways of drawing gauges: drawing straight onto the form
' surface, setting single pixels in a bitmap, and calling two gauge classes held in form fields.
' Button handlers take hard-coded or text-box values and pass them to DrawCircle and DrawRay (form
' surface), to GDrawCircle and GDrawRay (bitmap pixels), or to GuageCls and Guage2Cls. Bitmap
' results are shown by swapping them into PictureBox1 and then disposing the image they replace.
' The GuageCls instance keeps its settings between clicks, so the two full redraws call
' ResetDefaults first and then set its properties before drawing ticks and needles. The Load
' handler uses reflection to fill the background colour list with the named colours of Color.
Imports System.Reflection
Public Class GuageFrm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Reads temp.txt from the program folder one line at a time. Each line goes to the debug
    ''' output with every lowercase t made uppercase, and CharCount counts lines rather than
    ''' characters. If the file is missing, FileOpen throws, and an empty file gives a count of 0.
    ''' </summary>
    Private Sub cmdOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim FNum As Integer
        Dim FName As String
        Dim MyString As String
        Dim CharCount As Long

        ' FreeFile returns a file number that is not in use, and FileOpen, LineInput, EOF and
        ' FileClose all share that number.
        FNum = FreeFile()
        FName = Application.StartupPath & "\temp.txt"
        FileOpen(FNum, FName, OpenMode.Input)
        Debug.WriteLine(FName)
        Do While Not EOF(FNum)
            MyString = LineInput(FNum)
            MyString = Replace(MyString, "t", "T")
            Debug.WriteLine(MyString)
            CharCount = CharCount + 1
        Loop

        FileClose(FNum)
        MsgBox("Found " & CharCount & " lines in file " & FName, MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Draws a gauge face on the form surface: three nested circles, a ring of 90 short black
    ''' spokes, long and short white marks over the upper half, one red mark and a yellow needle. It
    ''' draws everything through CreateGraphics, so the face is lost when the form repaints over it.
    ''' </summary>
    Private Sub cmdDrawGuage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrawGuage.Click
        Dim CircleRadius As Integer = 150
        Dim CircleXctr As Integer = 250
        Dim CircleYctr As Integer = 150
        Dim RayAngle As Integer

        ' DrawCircle treats its third argument as a diameter, so 150 gives a circle 150 wide whose
        ' box starts at (175, 75). The next two calls shrink it to 146 and 143 so they sit just
        ' inside.
        DrawCircle(CircleXctr, CircleYctr, CircleRadius)
        DrawCircle(CircleXctr, CircleYctr, CircleRadius - 4, "BurlyWood", 3)
        DrawCircle(CircleXctr, CircleYctr, CircleRadius - 7, "White")
        'Change angle by INCREMENT degrees to get more or less rays

        Const INCREMENT As Integer = 4
        ' With INCREMENT 4 the loop runs 360 / 4 = 90 times, and each spoke runs from 4 to 150 \ 2
        ' - 8 = 67 pixels out from the centre.
        For RayAngle = INCREMENT To 360 Step INCREMENT
            DrawRay(CircleXctr, CircleYctr, RayAngle, 4, CircleRadius \ 2 - 8, "Black", 5)
        Next RayAngle

        ' Screen y grows downward, so in DrawRay 180 points left and 270 points straight up. These
        ' 13 marks at 15° steps cover the upper half from left to right. Marks starting at 40 are
        ' 20 long and those starting at 50 are 10 long; for example, 270 from 40 to 60 runs from
        ' (250, 110) to (250, 90).
        DrawRay(CircleXctr, CircleYctr, 180, 40, 60, "White") 'light
        DrawRay(CircleXctr, CircleYctr, 180 + 15, 50, 60, "White") 'dark
        DrawRay(CircleXctr, CircleYctr, 180 + 15 + 15, 50, 60, "White") 'dark
        DrawRay(CircleXctr, CircleYctr, 180 + 15 + 15 + 15, 40, 60, "White") 'light
        DrawRay(CircleXctr, CircleYctr, 180 + 15 + 15 + 15 + 15, 50, 60, "White") 'dark
        DrawRay(CircleXctr, CircleYctr, 180 + 15 + 15 + 15 + 15 + 15, 50, 60, "White") 'dark
        DrawRay(CircleXctr, CircleYctr, 270 + 0, 40, 60, "White") 'light
        DrawRay(CircleXctr, CircleYctr, 270 + 15, 50, 60, "White") 'dark
        DrawRay(CircleXctr, CircleYctr, 270 + 15 + 15, 50, 60, "White") 'dark
        ' The mark at 270 + 45 = 315 is the only red one.
        DrawRay(CircleXctr, CircleYctr, 270 + 15 + 15 + 15, 40, 60, "Red") 'light
        DrawRay(CircleXctr, CircleYctr, 270 + 15 + 15 + 15 + 15, 50, 60, "White") 'dark
        DrawRay(CircleXctr, CircleYctr, 270 + 15 + 15 + 15 + 15 + 15, 50, 60, "White") 'dark
        DrawRay(CircleXctr, CircleYctr, 270 + 15 + 15 + 15 + 15 + 15 + 15, 40, 60, "White") 'light
        ' Because it starts at 0, this is the only ray that leaves the centre itself, so it acts
        ' as a needle pointing to 337°.
        DrawRay(CircleXctr, CircleYctr, 337, 0, 60, "Yellow", 4) 'light
    End Sub

    ''' <summary>
    ''' Draws a circle outline on the form surface, centred on (Xctr, Yctr). Color.FromName gives a
    ''' colour whose IsKnownColor is false for an unknown name, and the method then falls back to
    ''' black.
    ''' </summary>
    Sub DrawCircle(ByVal Xctr As Integer, ByVal Yctr As Integer, ByVal CircleDiameter As Integer, Optional ByVal LineColor As String = "Black", Optional ByVal LineWidth As Integer = 2)
        Dim MyCircleColor As Color
        Dim MyCirclePen As Pen
        Dim CircleX As Integer
        Dim CircleY As Integer

        MyCircleColor = Color.FromName(LineColor)
        If MyCircleColor.IsKnownColor Then
            Debug.WriteLine(LineColor & " is KnownColor")
        Else
            Debug.WriteLine(LineColor & " is not KnownColor")
            MyCircleColor = Color.FromName("Black") 'change to black if we used bogus color
        End If
        ' Integer division puts the box corner half the width up and left of the centre. For an
        ' odd width such as 143 the half is 71, so the circle sits half a pixel off centre.
        CircleX = Xctr - CircleDiameter \ 2
        CircleY = Yctr - CircleDiameter \ 2
        MyCirclePen = New Pen(MyCircleColor, LineWidth)
        Using g As Graphics = CreateGraphics()
            g.DrawEllipse(MyCirclePen, CircleX, CircleY, CircleDiameter, CircleDiameter)
        End Using
        MyCirclePen.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a radial segment from StartLen to EndLen pixels out from (Xctr, Yctr) on the form
    ''' surface. 0° points right, and angles turn clockwise on screen because y grows downward.
    ''' Unknown colour names fall back to white.
    ''' </summary>
    Sub DrawRay(ByVal Xctr As Integer, ByVal Yctr As Integer, ByVal AngleInDegrees As Double, ByVal StartLen As Integer, ByVal EndLen As Integer, Optional ByVal LineColor As String = "White", Optional ByVal LineWidth As Integer = 2)
        Dim RaySY As Integer
        Dim RayEY As Integer
        Dim RaySX As Integer
        Dim RayEX As Integer
        Dim RayRad As Double
        Dim MyLineColor As Color
        Dim MyLinePen As Pen
        RayRad = AngleInDegrees * Math.PI / 180

        ' Assigning the Double results to Integer rounds each one to the nearest pixel, with
        ' halves going to the even number.
        RaySY = Yctr + StartLen * Math.Sin(RayRad)
        RayEY = Yctr + EndLen * Math.Sin(RayRad)
        RaySX = Xctr + StartLen * Math.Cos(RayRad)
        RayEX = Xctr + EndLen * Math.Cos(RayRad)

        MyLineColor = Color.FromName(LineColor)
        If MyLineColor.IsKnownColor Then
            Debug.WriteLine(LineColor & " is KnownColor")
        Else
            Debug.WriteLine(LineColor & " is not KnownColor")
            MyLineColor = Color.FromName("White") 'change to white if we used bogus color
        End If
        MyLinePen = New Pen(MyLineColor, LineWidth)
        Using g As Graphics = CreateGraphics()
            g.DrawLine(MyLinePen, RaySX, RaySY, RayEX, RayEY)
        End Using
        MyLinePen.Dispose()
    End Sub

    Private Sub cmdDrawCircle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrawCircle.Click
        ' Here 150 is again a width, so the circle spans x from 5 to 155.
        DrawCircle(80, 150, 150, "Yellow", 2)
    End Sub

    ''' <summary>
    ''' Both gauge objects are form fields, so whatever one click sets on them is still there at the
    ''' next click. cmdRemoveNeedle_Click depends on this to reach the needles drawn by
    ''' cmdDrawNeedle_Click.
    ''' </summary>
    Public MyGuage As New Guage2Cls
    Public MyGuageBM As New GuageCls

    Private Sub cmdDrawGuageFromClass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrawGuageFromClass.Click
        ' Running CSng before CInt lets the box accept decimals: "50.7" becomes 50.7 and then 51.
        ' Text that is not a number makes the conversion throw.
        DrawGuageFromClass(CInt(CSng(txtNeedlePercent.Text)))
    End Sub

    Private Sub cmdDrawGuage2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrawGuage2.Click
        Dim Counter As Integer
        ' The steps 0, 4, and so on up to 100 give 26 complete redraws. The Refresh inside each
        ' redraw makes every frame show while the handler runs.
        For Counter = 0 To 100 Step 4
            DrawGuageFromClass(Counter)
        Next Counter
    End Sub

    ''' <summary>
    ''' Builds a fresh 200 by 200 bitmap and has GuageCls draw the face, ticks and needle on it from
    ''' the text-box settings, then swaps the bitmap into PictureBox1.
    ''' </summary>
    Private Sub DrawGuageFromClass(ByVal NeedlePercent As Integer)
        Dim MyBitmap As New System.Drawing.Bitmap(200, 200)
        ' ResetDefaults comes first because the object is shared with the clock and needle
        ' buttons, which set other values on it.
        MyGuageBM.ResetDefaults()
        MyGuageBM.GuageBackGroundSolid = chkSolidFill.Checked

        MyGuageBM.DrawGuage(MyBitmap, 100, 100, CInt(txtGuageDiameter.Text), cbxBGcolor.Text) 'actual values need to be set a design time for this to work: GuageZeroOffset, GuageIncreaseDirection, GuageMinValue, GuageMaxValue
        ' These values are set after DrawGuage, so they are in place for DrawTickMarks and
        ' DrawNeedle below. Min and max take the same tick angles that DrawTickMarks receives.
        MyGuageBM.GuageZeroOffset = CInt(txtZeroOffset.Text)
        MyGuageBM.GuageIncreaseDirection = txtIncrDirection.Text
        MyGuageBM.GuageMinValue = CInt(txtTickStartAngle.Text)
        MyGuageBM.GuageMaxValue = CInt(txtTickEndAngle.Text)
        MyGuageBM.DrawTickMarks(CInt(txtTickMarks.Text), CInt(txtTickStartAngle.Text), CInt(txtTickEndAngle.Text), 1, 10, txtTickColor.Text)
        MyGuageBM.DrawNeedle(NeedlePercent, CInt(txtNeedleWidth.Text), 0, txtNeedleColor.Text)
        ' Holding the old image until the new one is assigned means the box never shows a disposed
        ' image. On the first call the old image is Nothing, so nothing is disposed.
        Dim OldImage As Image = PictureBox1.Image
        PictureBox1.Image = MyBitmap
        If OldImage IsNot Nothing Then OldImage.Dispose()
        PictureBox1.Refresh()
    End Sub

    Private Sub cmdDrawGuageFromClass2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrawGuageFromClass2.Click
        ' Guage2Cls receives its size, centre and colours as properties and then draws straight
        ' into PictureBox1.
        MyGuage.GuageDiameter = 175
        MyGuage.GuageXctr = 90
        MyGuage.GuageYctr = 100
        MyGuage.GuageTickColor = "White"
        MyGuage.GuageBackGroundColor = "DarkGray"
        MyGuage.DrawGuage(PictureBox1)
    End Sub

    Private Sub cmdDrawNeedle2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrawNeedle2.Click
        Dim needlepercent As Single
        Dim strneedlepercent As String
        ' Cancel returns an empty string, which is no number, so no needle is drawn.
        strneedlepercent = InputBox("Enter a guage %, e.g. 50", , "0")
        If Not IsNumeric(strneedlepercent) Then Exit Sub
        needlepercent = CSng(strneedlepercent)
        MyGuage.DrawNeedle(needlepercent)
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        ' The two circles go onto the form surface with left edges at 100 and 200. The picture box
        ' image is then disposed and cleared, so the box shows nothing.
        DrawCirc(100)
        DrawCirc(200, Color.Red)
        If PictureBox1.Image Is Nothing Then
            'do nothing
        Else
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Nothing
        End If
    End Sub

    Private Sub DrawCirc(ByVal xx As Integer)
        DrawCirc(xx, Color.White)
    End Sub
    ''' <summary>
    ''' Draws a 100 by 100 circle whose box has its left edge at xx and its top at 100. The
    ''' one-argument overload uses white.
    ''' </summary>
    Private Sub DrawCirc(ByVal xx As Integer, ByVal MyColor As Color)
        Dim MyPen As New Pen(MyColor, 2)
        Using g As Graphics = CreateGraphics()
            g.DrawEllipse(MyPen, xx, 100, 100, 100)
        End Using
        MyPen.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a clock for the current time into a new bitmap, using the shared GuageCls object with
    ''' one full turn running from 0 to 360.
    ''' </summary>
    Private Sub cmdDrawClock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrawClock.Click
        Dim MyBitmap As New System.Drawing.Bitmap(200, 200)
        Dim MyHour As Integer
        Dim MyMinutes As Single
        Dim NeedlePercent As Single
        Dim MinutePercent As Single
        MyGuageBM.ResetDefaults()
        MyGuageBM.DrawGuage(MyBitmap, 0, 0, 0, "Aqua")
        MyGuageBM.GuageZeroOffset = 180
        MyGuageBM.GuageIncreaseDirection = "CW"
        MyGuageBM.GuageMinValue = 0
        MyGuageBM.GuageMaxValue = 360
        ' Each set of tick marks stops one step short of a full turn: 360 - 360 / 12 = 330 and 360
        ' - 360 / 4 = 270.
        MyGuageBM.DrawTickMarks(12, 0, 330, 1, 10, "Black")
        MyGuageBM.DrawTickMarks(4, 0, 270, 2, 15, "Black")
        ' At 30 minutes past the hour, MinutePercent is 30 / 60 * 100 = 50.
        MinutePercent = ((Minute(Now()) / 60) * 100) 'minutes
        ' MyHour holds the minutes since the last 12 o'clock, so the hour hand moves between whole
        ' hours. At 15:30 it is 3 * 60 + 30 = 210, and 210 / 720 * 100 gives about 29.2 percent.
        MyHour = (((Hour(Now)) Mod 12) * 60) + Minute(Now)
        NeedlePercent = (((MyHour) / 720) * 100)
        ' The hour needle is wider and shorter than the minute needle: width 5 and length 50,
        ' against width 2 and length 70.
        MyGuageBM.DrawNeedle(NeedlePercent, 5, 50, "")
        MyGuageBM.DrawNeedle(MinutePercent, 2, 70, "")
        Dim OldImage As Image = PictureBox1.Image
        Me.PictureBox1.Image = MyBitmap
        If OldImage IsNot Nothing Then OldImage.Dispose()

    End Sub

    ''' <summary>
    ''' Fills a red disc 200 wide with its box at (20, 20) on the form surface. The brush and
    ''' Graphics are disposed by hand rather than through Using.
    ''' </summary>
    Private Sub cmdDrawFilledCircle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrawFilledCircle.Click
        Dim brush1 As System.Drawing.SolidBrush
        Dim g As System.Drawing.Graphics

        brush1 = New System.Drawing.SolidBrush(Color.Red)
        g = CreateGraphics()
        g.FillEllipse(brush1, New Rectangle(20, 20, 200, 200))
        brush1.Dispose()
        g.Dispose()
    End Sub

    Private Sub cmdDrawPie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrawPie.Click
        Dim brush1 As New System.Drawing.SolidBrush(Color.Purple)
        Dim g As System.Drawing.Graphics = CreateGraphics()
        ' GDI+ measures pie angles clockwise from the positive x axis. A start of 300 with a sweep
        ' of 120 therefore gives a wedge from 300° round to 60°, centred on the rightward
        ' direction.
        g.FillPie(brush1, New Rectangle(20, 20, 200, 200), 300, 120)
        brush1.Dispose()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Builds a 100 by 100 bitmap pixel by pixel: a white fill, a red diagonal, two circles and
    ''' three rays. It then shows the bitmap in PictureBox1.
    ''' </summary>
    Private Sub cmdDrawBitmap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrawBitmap.Click
        Dim MyBitmap As System.Drawing.Bitmap
        Dim Xcount As Integer
        Dim Ycount As Integer

        MyBitmap = New System.Drawing.Bitmap(100, 100)

        ' The outer loop bounds Xcount by Height and the inner loop bounds Ycount by Width. Both
        ' are 100 here, so the loops reach every pixel.
        For Xcount = 0 To MyBitmap.Height - 1
            For Ycount = 0 To MyBitmap.Width - 1
                MyBitmap.SetPixel(Xcount, Ycount, Color.White)
            Next
        Next

        For Xcount = 0 To MyBitmap.Height - 1
            ' Setting (n, n) for n from 0 to 99 draws the diagonal from the top-left corner to the
            ' bottom-right corner.
            MyBitmap.SetPixel(Xcount, Xcount, Color.Red) 'in white area, for loop does not set it to white
        Next

        GDrawCircle(MyBitmap, 50, 50, 100, "Black", 1)
        ' Diameter 70 with width 5 gives rings of radius 34 down to 30, inside the outer ring of
        ' radius 49.
        GDrawCircle(MyBitmap, 50, 50, 70, "Yellow", 5)
        ' GDrawRay takes x from the sine and y from the cosine, unlike DrawRay, so 0° points down
        ' and 90° points right. This 0° ray covers x 50 and y from 60 to 90.
        GDrawRay(MyBitmap, 50, 50, 0, 10, 40, "Black", 2)
        GDrawRay(MyBitmap, 50, 50, 65, 10, 40, "Green", 2)
        GDrawRay(MyBitmap, 50, 50, 90, 10, 40, "Blue", 2)

        PictureBox1.Image = MyBitmap
    End Sub

    Private Sub cmdDrawNeedle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrawNeedle.Click
        MyGuageBM.DrawNeedle(25, 3, 0, "Red")
        MyGuageBM.DrawNeedle(10, 3, 0, "Blue")
        MyGuageBM.DrawNeedle(50, 3, 0, "")
        MyGuageBM.DrawNeedle(66, 3, 20, "Green")
        ' The Refresh makes PictureBox1 repaint so the needles drawn above become visible.
        PictureBox1.Refresh()
    End Sub

    Private Sub cmdRemoveNeedle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveNeedle.Click
        ' Repeats the needle calls of cmdDrawNeedle_Click in the background colour, so it only
        ' covers needles drawn with the same percent and width. The stored length is 20 by now, so
        ' the first call sets again the default of 60 that the first three needles were drawn with.
        MyGuageBM.DrawNeedle(25, 3, 60, MyGuageBM.GuageBackGroundColor)
        MyGuageBM.DrawNeedle(10, 3, 0, MyGuageBM.GuageBackGroundColor)
        MyGuageBM.DrawNeedle(50, 3, 0, MyGuageBM.GuageBackGroundColor)
        MyGuageBM.DrawNeedle(66, 3, 20, MyGuageBM.GuageBackGroundColor)
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Draws a circle into a bitmap by plotting one point per degree on each ring. Each unit of
    ''' LineWidth adds a ring one pixel further in.
    ''' </summary>
    Private Sub GDrawCircle(ByRef MyBitmap As System.Drawing.Bitmap, ByVal Xctr As Integer, ByVal Yctr As Integer, ByVal CircleDiameter As Integer, Optional ByVal LineColor As String = "Black", Optional ByVal LineWidth As Integer = 2)
        Dim MyCircleColor As System.Drawing.Color
        Dim i As Integer
        Dim CircleX As Integer
        Dim CircleY As Integer
        Dim CircleRad As Double
        Dim CircleAng As Integer
        Dim CircleRadStep As Double

        MyCircleColor = System.Drawing.Color.FromName(LineColor)
        If MyCircleColor.IsKnownColor Then
            Debug.WriteLine(LineColor & " is KnownColor")
        Else
            Debug.WriteLine(LineColor & " is not KnownColor")
            MyCircleColor = Color.FromName("Black") 'change to black if we used bogus color
        End If

        ' The -1 keeps a 100-wide circle centred at 50 inside a 100-pixel bitmap, since radius 49
        ' reaches at most pixel 99. With 361 points per ring, rings with a radius above about 57
        ' leave gaps, because beyond that each degree spans more than one pixel.
        CircleRad = (CircleDiameter / 2) - 1 'necessary -1
        For i = 0 To LineWidth - 1
            For CircleAng = 0 To 360
                CircleRadStep = CircleAng * Math.PI / 180
                CircleX = CInt((CircleRad - i) * Math.Sin(CircleRadStep)) + Xctr
                CircleY = CInt((CircleRad - i) * Math.Cos(CircleRadStep)) + Yctr
                ' Points outside the bitmap are skipped because SetPixel throws for coordinates
                ' outside the image.
                If (CircleX >= MyBitmap.Width OrElse CircleY >= MyBitmap.Height OrElse CircleX < 0 OrElse CircleY < 0) Then '0 = false, <>0 = true
                    'do nothing
                Else
                    MyBitmap.SetPixel(CircleX, CircleY, MyCircleColor)
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Plots one pixel for each whole distance from StartLen to EndLen along the given angle.
    ''' Unknown colour names fall back to white.
    ''' </summary>
    Private Sub GDrawRay(ByRef MyBitmap As System.Drawing.Bitmap, ByVal Xctr As Integer, ByVal Yctr As Integer, ByVal AngleInDegrees As Double, ByVal StartLen As Integer, ByVal EndLen As Integer, Optional ByVal LineColor As String = "White", Optional ByVal LineWidth As Integer = 2)
        Dim RaySY As Integer
        Dim RaySX As Integer
        Dim RayRad As Double
        Dim MyLineColor As System.Drawing.Color
        Dim i As Integer

        MyLineColor = System.Drawing.Color.FromName(LineColor)
        If MyLineColor.IsKnownColor Then
            Debug.WriteLine(LineColor & " is KnownColor")
        Else
            Debug.WriteLine(LineColor & " is not KnownColor")
            MyLineColor = Color.FromName("White") 'change to white if we used bogus color
        End If

        RayRad = AngleInDegrees * Math.PI / 180

        For i = StartLen To EndLen
            RaySX = CInt(i * Math.Sin(RayRad)) + Xctr
            RaySY = CInt(i * Math.Cos(RayRad)) + Yctr
            ' Uses the same bounds skip as GDrawCircle, so rays that leave the bitmap are cut off
            ' at its edge.
            If RaySX >= MyBitmap.Width OrElse RaySY >= MyBitmap.Height OrElse RaySX < 0 OrElse RaySY < 0 Then
                'no action
            Else
                MyBitmap.SetPixel(RaySX, RaySY, MyLineColor)
            End If
        Next
    End Sub


    Private Sub GuageFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ProductVersion is read from the assembly's version attributes.
        Me.Text = "Quickie title " & Application.ProductVersion
        'fill color list
        Dim MyClr As PropertyInfo 'Define the proeprty info for our program.
        ' Reflection over the public static properties of Color yields the named colours. The type
        ' check keeps only the properties that return a Color, so each name added is one that
        ' Color.FromName accepts when DrawGuage receives it.
        For Each MyClr In GetType(Color).GetProperties(BindingFlags.Static Or BindingFlags.Public) 'search the color propeties.
            If MyClr.PropertyType.ToString = "System.Drawing.Color" Then 'This is just a double check.
                cbxBGcolor.Items.Add(MyClr.Name) 'Add the item to the combobox 
            End If
        Next
    End Sub

End Class
