Option Explicit On
Imports System.Drawing.Drawing2D

Friend Class frmMain

#Region " Constants and Declarations "

    ''' <summary>
    ''' Index 0 of P is scratch space for the triangle normal; indices 1 to 8 are the cube corners.
    ''' </summary>
    Private Structure Point
        Dim X As Single
        Dim Y As Single
        Dim Z As Single
        Dim xp As Single      '2d x projection
        Dim yp As Single      '2d y projection
    End Structure

    ''' <summary>
    ''' p1, p2 and p3 index corners 1 to 8 of P. DotProduct is only read when back-face culling is
    ''' on.
    ''' </summary>
    Private Structure Triangle
        Dim p1 As Integer
        Dim p2 As Integer
        Dim p3 As Integer
        Dim ZDepth As Single
        Dim DotProduct As Single
    End Structure

    Private GFX As System.Drawing.Graphics
    ''' <summary>
    ''' Index 0 of T is never filled; triangles use indices 1 to 12.
    ''' </summary>
    Private P(8) As Point
    Private T(12) As Triangle
    Private OffsetX As Single
    Private OffsetY As Single
    Private POV As Single
    Private DeltaTheta As Single

#End Region

#Region " Form Events "

    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        'Load saved settings
        Me.Settings("get")

        'Initialize graphics
        Me.InitGraphics()

        'Draw the Cube
        Me.DrawCube()

    End Sub

    Private Sub frmMain_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        'Redefine graphics with image resize
        Me.InitGraphics()

    End Sub

    Private Sub InitGraphics()

        'Initialize graphics and draw image
        Initialize(Me.PictureBox1)

    End Sub

    Private Sub frmMain_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        'Save the settings
        Me.Settings("save")

    End Sub

    Friend Sub InitPictureboxImage(ByVal pbox As PictureBox)

        With pbox
            ' When the client height is below 1, as when the form is minimized, no new bitmap is
            ' made and the previous image is kept.
            If .ClientSize.Height < 1 Then
                'too small
            Else
                .Image = New Bitmap(.ClientSize.Width, .ClientSize.Height)
            End If
        End With

    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick

        'Perform full rendering pipeline
        Me.PipeLine()

    End Sub

#End Region

#Region " Menu Events "

    Public Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click

        'Terminate the form
        Me.Close()

    End Sub

    Public Sub mnuStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuStart.Click

        'Start spinning the object
        Me.Timer1.Enabled = True

    End Sub

    Public Sub mnuStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuStop.Click

        'Stop spinning the object
        Me.Timer1.Enabled = False

    End Sub

    Public Sub mnuStep_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuStep.Click

        'Single step the rotation pipeline
        Me.PipeLine()

    End Sub

    Public Sub mnuReverse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuReverse.Click

        'Reverse the direction of spin
        Me.DeltaTheta = -Me.DeltaTheta
        ' Three negations leave the sign flipped once; the count must stay odd for this to reverse
        ' the spin.
        Me.DeltaTheta = -Me.DeltaTheta
        Me.DeltaTheta = -Me.DeltaTheta

    End Sub

    Public Sub mnuReset_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuReset.Click

        'Reset the rotation pipeline parameters
        Me.Initialize(PictureBox1)

        'Initialize rotation pipeline first, then
        Me.PipeLine()

    End Sub

    Public Sub mnuAllowMouse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAllowMouse.Click

        Me.mnuAllowMouse.Checked = Not (Me.mnuAllowMouse.Checked)

    End Sub

    Public Sub mnuRotateX_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRotateX.Click

        ' The rotate items are not CheckOnClick in the designer, so the handler toggles Checked
        ' itself. The rendering items toggle on their own.
        Me.mnuRotateX.Checked = Not (Me.mnuRotateX.Checked)

    End Sub

    Public Sub mnuRotateY_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRotateY.Click

        Me.mnuRotateY.Checked = Not (Me.mnuRotateY.Checked)

    End Sub

    Public Sub mnuRotateZ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRotateZ.Click

        Me.mnuRotateZ.Checked = Not (Me.mnuRotateZ.Checked)

    End Sub

    Public Sub mnuFaces_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFaces.Click

        Me.mnuFaces.Checked = Not (Me.mnuFaces.Checked)
        Me.txtFaces.Visible = Me.mnuFaces.Checked

    End Sub

    Public Sub mnuAngle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAngle.Click

        Dim Tmp_String As String
        Dim Tmp_Value As Single

        Tmp_String = InputBox("Enter angle of rotation (radians):", "Angle of Rotation", _
                               Me.DeltaTheta)
        If Trim(Tmp_String) = "" Then
            'Just closed the dialog value - do nothing.
        ElseIf Single.TryParse(Tmp_String, Tmp_Value) Then
            'use value provided
            Me.DeltaTheta = Tmp_Value
            Me.mnuAngle.Text = "Angle of rotation (" & Me.DeltaTheta & ")"
        End If

    End Sub

    Public Sub mnuPoint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPoint.Click

        Dim Tmp_String As String
        Dim Tmp_Value As Single

        Tmp_String = InputBox("Enter distance to Point of View:", "Point of View", _
                               Me.POV)
        If Trim(Tmp_String) = "" Then
            'Just closed the dialog value - do nothing.
        ElseIf Single.TryParse(Tmp_String, Tmp_Value) Then
            'use value provided
            Me.POV = Tmp_Value
            Me.mnuPoint.Text = "Point of View (" & Me.POV & ")"
        End If

    End Sub

    Public Sub mnuSpeed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSpeed.Click

        Dim Tmp_String As String
        Dim Tmp_Value As Integer

        Tmp_String = InputBox("Enter rotation interval (ms):", "Rotation Interval", _
                               Me.Timer1.Interval)
        If Trim(Tmp_String) = "" Then
            'Just closed the dialog value - do nothing.
        ElseIf Integer.TryParse(Tmp_String, Tmp_Value) AndAlso Tmp_Value > 0 Then
            'use value provided
            Me.Timer1.Interval = Tmp_Value
            Me.mnuSpeed.Text = "Rotation Interval (" & Me.Timer1.Interval & ")"
        End If

    End Sub

    Public Sub mnuSlower_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSlower.Click

        ' Doubles the interval, halving the spin rate: 25 becomes 50.
        Me.Timer1.Interval = Me.Timer1.Interval * 2
        Me.mnuSpeed.Text = "Rotation Interval (" & Me.Timer1.Interval & ")"

    End Sub

    Public Sub mnuFaster_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFaster.Click

        ' Timer rejects an Interval below 1, hence the floor. CInt rounds halves to even: 25 gives
        ' 12, 3 gives 2, 1 gives 0 and is raised to 1.
        Me.Timer1.Interval = Math.Max(1, CInt(Me.Timer1.Interval / 2))
        Me.mnuSpeed.Text = "Rotation Interval (" & Me.Timer1.Interval & ")"

    End Sub

    Private Sub mnuAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAll.Click

        ' These settings take effect at the next PipeLine run or mouse drag; nothing is redrawn
        ' here.
        Me.mnuShade.Checked = True
        Me.mnuProjection.Checked = True
        Me.mnuPainter.Checked = True
        Me.mnuBackFace.Checked = True

    End Sub

    Private Sub mnuNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNone.Click

        Me.mnuShade.Checked = False
        Me.mnuProjection.Checked = False
        Me.mnuPainter.Checked = False
        Me.mnuBackFace.Checked = False

    End Sub

    Public Sub mnuWebSite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuWebSite.Click

        Dim Path As String

        Path = "http://www.cube-demo.example/3d/"
        'Mono hands only programs to the shell: on Unix the address goes to xdg-open
        If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", Path) Else Process.Start(Path)

    End Sub

#End Region

#Region " Mouse Events (Rotate) "

    Private LastMouseX As Single
    Private LastMouseY As Single

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove

        Dim dx As Single
        Dim dy As Single
        Dim x As Single
        Dim y As Single

        If e.Button = Windows.Forms.MouseButtons.Left Then

            x = e.X
            y = e.Y

            dx = LastMouseX - x
            dy = LastMouseY - y

            ' Only the dominant drag direction turns the cube, by five times DeltaTheta per move
            ' event, 0.1 radian at the default 0.02. Since DeltaTheta's sign is used, Reverse also
            ' inverts the drag direction.
            If Math.Abs(dx) > Math.Abs(dy) Then
                If dx > 0 Then
                    Me.RotateCoordinatesY(DeltaTheta * 5)
                Else
                    Me.RotateCoordinatesY(-DeltaTheta * 5)
                End If
            Else
                If dy > 0 Then
                    Me.RotateCoordinatesX(-DeltaTheta * 5)
                Else
                    Me.RotateCoordinatesX(DeltaTheta * 5)
                End If
            End If

            LastMouseX = x
            LastMouseY = y

            If Me.mnuPainter.Checked Then
                Me.SortByZDepth()
            End If

            If Me.mnuBackFace.Checked Then
                Me.BackFaceCulling()
            End If

            If Me.mnuProjection.Checked Then
                Me.CalculatePointProjections()
            End If

            ' And finally draw the remaining faces
            Me.DrawCube()

        End If

    End Sub

#End Region

#Region " Procedures "

    Public Sub Settings(ByRef Task As String)

        Select Case Task

            Case "save"

            'Save application settings
            'Nothing to save currently

            Case "get"

            'Get application settings
            'Nothing to save currently

        End Select

    End Sub

    ''' <summary>
    ''' Also called on every Resize and by Reset, so both discard the current rotation and restore
    ''' DeltaTheta, the timer interval and POV.
    ''' </summary>
    Public Sub Initialize(ByVal pbox As PictureBox)

        ' Initailizes all the necesary variables for the whole program
        ' This procedure will ordinarily be called first, just once at the
        ' beginning of the program.

        Dim d As Single

        ' Set initail values of rotation parameters
        Me.DeltaTheta = 0.02
        Me.Timer1.Interval = 25

        ' Initialize center of projection
        Me.OffsetX = CSng(pbox.ClientSize.Width * 0.5)
        Me.OffsetY = CSng(pbox.ClientSize.Height * 0.5)
        ' POV starts at four times the half width, 556 for a 278 wide box.
        Me.POV = 4 * Me.OffsetX

        ' Create an instance of the System.Drawing.Graphics
        ' object from the active picturebox.  It allows us to
        ' perform the actual drawing from this point on
        Dim OldImage As Image = pbox.Image
        If Me.GFX IsNot Nothing Then Me.GFX.Dispose()
        Me.InitPictureboxImage(pbox)
        If OldImage IsNot Nothing AndAlso OldImage IsNot pbox.Image Then OldImage.Dispose()
        Me.GFX = System.Drawing.Graphics.FromImage(pbox.Image)

        ' d is one fifth of the box width, so the cube side is 0.4 of the width. A 278 wide box
        ' gives d = 55.6 and a side of 111.2.
        d = CSng(pbox.ClientSize.Width * 0.2)

        ' Initialize the points
        Me.P(1).X = -d
        Me.P(1).Y = -d
        Me.P(1).Z = -d

        Me.P(2).X = -d
        Me.P(2).Y = d
        Me.P(2).Z = -d

        Me.P(3).X = d
        Me.P(3).Y = d
        Me.P(3).Z = -d

        Me.P(4).X = d
        Me.P(4).Y = -d
        Me.P(4).Z = -d

        Me.P(5).X = -d
        Me.P(5).Y = -d
        Me.P(5).Z = d

        Me.P(6).X = -d
        Me.P(6).Y = d
        Me.P(6).Z = d

        Me.P(7).X = d
        Me.P(7).Y = d
        Me.P(7).Z = d

        Me.P(8).X = d
        Me.P(8).Y = -d
        Me.P(8).Z = d

        ' Initialize the triangles
        Me.T(1).p1 = 1
        Me.T(1).p2 = 4
        Me.T(1).p3 = 3

        Me.T(2).p1 = 1
        Me.T(2).p2 = 3
        Me.T(2).p3 = 2

        Me.T(3).p1 = 5
        Me.T(3).p2 = 1
        Me.T(3).p3 = 2

        Me.T(4).p1 = 5
        Me.T(4).p2 = 2
        Me.T(4).p3 = 6

        Me.T(5).p1 = 8
        Me.T(5).p2 = 5
        Me.T(5).p3 = 6

        Me.T(6).p1 = 8
        Me.T(6).p2 = 6
        Me.T(6).p3 = 7

        Me.T(7).p1 = 4
        Me.T(7).p2 = 8
        Me.T(7).p3 = 7

        Me.T(8).p1 = 4
        Me.T(8).p2 = 7
        Me.T(8).p3 = 3

        Me.T(9).p1 = 3
        Me.T(9).p2 = 7
        Me.T(9).p3 = 6

        Me.T(10).p1 = 3
        Me.T(10).p2 = 6
        Me.T(10).p3 = 2

        Me.T(11).p1 = 4
        Me.T(11).p2 = 1
        Me.T(11).p3 = 5

        Me.T(12).p1 = 4
        Me.T(12).p2 = 5
        Me.T(12).p3 = 8

    End Sub

    Public Sub PipeLine()

        'The rendering pipeline - uses the following sequence:

        'Rotate the coordinates in space about the origin. Then the coordinates are
        'translated relative to the viewer, which in this program simply means
        'multiplying the Z coordinate by a constant then adding the X and Y
        'coordinates for screen centering.

        'Painter's algorithm sorts triangles by Z depths to ensure that triangles
        'in the background are drawn first so that they don't show through
        'foreground objects

        'Backface culling removes faces that should not be visible from
        'the current angle of view

        '3D to 2D projection is the mathematical translation of 3 dimensional space
        'to a 2 dimensional plane using the simple transformation of (x/z, y/z) for
        'each x, y, z point

        'Finally, the remaining faces are rendered to the screen; light sourcing
        'is not in this version

        If Me.mnuRotateX.Checked Then
            Me.RotateCoordinatesX(Me.DeltaTheta)
        End If

        If Me.mnuRotateY.Checked Then
            Me.RotateCoordinatesY(Me.DeltaTheta)
        End If

        If Me.mnuRotateZ.Checked Then
            Me.RotateCoordinatesZ(Me.DeltaTheta)
        End If

        ' Sorting, culling and projection must follow the rotations, since each reads the rotated
        ' coordinates.
        If Me.mnuPainter.Checked Then
            Me.SortByZDepth()
        End If

        If Me.mnuBackFace.Checked Then
            Me.BackFaceCulling()
        End If

        If Me.mnuProjection.Checked Then
            Me.CalculatePointProjections()
        End If

        ' And finally draw the remaining faces
        Me.DrawCube()

    End Sub

    Public Sub RotateCoordinatesX(ByRef Angle As Single)

        Dim i As Integer
        Dim Hold_Y As Single
        Dim Hold_Z As Single

        For i = 1 To 8

            ' Rotate about the X axis points in the YZ plane
            Hold_Y = Me.P(i).Y * Math.Cos(Angle) - Me.P(i).Z * Math.Sin(Angle)
            Hold_Z = Me.P(i).Y * Math.Sin(Angle) + Me.P(i).Z * Math.Cos(Angle)
            Me.P(i).Y = Hold_Y
            Me.P(i).Z = Hold_Z

        Next

    End Sub

    Public Sub RotateCoordinatesY(ByRef Angle As Single)

        Dim i As Integer
        Dim Hold_X As Single
        Dim Hold_Z As Single

        For i = 1 To 8

            ' Rotate about the Y axis points in the XZ plane
            Hold_X = Me.P(i).Z * Math.Sin(Angle) + Me.P(i).X * Math.Cos(Angle)
            Hold_Z = Me.P(i).Z * Math.Cos(Angle) - Me.P(i).X * Math.Sin(Angle)
            Me.P(i).X = Hold_X
            Me.P(i).Z = Hold_Z

        Next

    End Sub

    Public Sub RotateCoordinatesZ(ByRef Angle As Single)

        Dim i As Integer
        Dim Hold_X As Single
        Dim Hold_Y As Single

        For i = 1 To 8

            ' Rotate about the Z axis points in the XY plane
            Hold_X = Me.P(i).X * Math.Cos(Angle) - Me.P(i).Y * Math.Sin(Angle)
            Hold_Y = Me.P(i).X * Math.Sin(Angle) + Me.P(i).Y * Math.Cos(Angle)
            Me.P(i).X = Hold_X
            Me.P(i).Y = Hold_Y

        Next

    End Sub

    Public Sub SortByZDepth()

        Dim i As Integer
        Dim j As Integer
        Dim iHold As Triangle

        For i = 1 To 12
            ' ZDepth is the mean Z of the three corners. For corners at Z = -55.6, -55.6 and 55.6
            ' it is -18.5.
            Me.T(i).ZDepth = (Me.P(Me.T(i).p1).Z + Me.P(Me.T(i).p2).Z + _
                        Me.P(Me.T(i).p3).Z) / 3
        Next

        ' Exchange sort leaving T in descending ZDepth. Whole triangles are swapped, so each
        ' DotProduct moves with its triangle and the face numbers DrawCube lists are positions
        ' after the sort, not the numbering in Initialize.
        For i = 1 To UBound(Me.T) - 1
            For j = i + 1 To UBound(Me.T)
                If Me.T(i).ZDepth < Me.T(j).ZDepth Then
                    iHold = Me.T(i)
                    Me.T(i) = Me.T(j)
                    Me.T(j) = iHold
                End If

            Next
        Next

    End Sub

    Public Sub BackFaceCulling()

        Dim i As Integer

        For i = 1 To 12
            Call Me.ComputeCrossProduct(i)
            Me.T(i).DotProduct = Me.ComputeDotProduct
        Next

    End Sub

    Public Sub CalculatePointProjections()

        Dim i As Integer

        For i = 1 To 8

            ' 3D to 2D Projection
            Me.P(i).xp = ((Me.P(i).X * Me.POV) / (Me.POV + Me.P(i).Z)) + Me.OffsetX
            Me.P(i).yp = ((Me.P(i).Y * Me.POV) / (Me.POV + Me.P(i).Z)) + Me.OffsetY

        Next

    End Sub

    ''' <summary>
    ''' Leaves the triangle's normal in P(0), which ComputeDotProduct reads next, so the two calls
    ''' must stay paired and in this order. The normal's direction follows the p1, p2, p3 winding
    ''' set in Initialize.
    ''' </summary>
    Public Sub ComputeCrossProduct(ByRef i As Integer)

        Dim Ax As Single
        Dim Ay As Single
        Dim Az As Single
        Dim Bx As Single
        Dim By As Single
        Dim Bz As Single

        ' Compute values for each side of the triangles
        Ax = Me.P(Me.T(i).p2).X - Me.P(Me.T(i).p1).X
        Ay = Me.P(Me.T(i).p2).Y - Me.P(Me.T(i).p1).Y
        Az = Me.P(Me.T(i).p2).Z - Me.P(Me.T(i).p1).Z
        Bx = Me.P(Me.T(i).p3).X - Me.P(Me.T(i).p1).X
        By = Me.P(Me.T(i).p3).Y - Me.P(Me.T(i).p1).Y
        Bz = Me.P(Me.T(i).p3).Z - Me.P(Me.T(i).p1).Z

        ' Compute coordinates of the normal separator P(0) using the 
        ' cross product of the sides A and B 
        Me.P(0).X = Ay * Bz - By * Az
        Me.P(0).Y = Bx * Az - Ax * Bz
        Me.P(0).Z = Ax * By - Bx * Ay

    End Sub

    ''' <summary>
    ''' The result is POV times the normal's Z, so a face passes the DrawCube test only when POV and
    ''' P(0).Z share a sign. Edge-on faces give 0 and are culled; a negative POV inverts which faces
    ''' are kept.
    ''' </summary>
    Public Function ComputeDotProduct() As Object

        '-----------------------------------------------------------------------
        'Backface culling by drawing only the triangles who's normals have a
        'positive Z value or a negative angle from the Z axis. The normal direction
        'vector P(0) is set to 0,0,POV so the dot product is simply:
        '   0*P(0).X + 0*P(0).Y + POV*P(0).Z
        ' So if P(0).Z is greater than 0 then the dp is negative (facing away)
        ' Actually we do not care if the dp is zero (perpendicular) since
        ' the cross product of perpendicular triangle normals will be zero
        '-----------------------------------------------------------------------

        ' Display only triangles whose normals have
        ' positive Z values. This means that the normal direction
        ' is facing toward the viewer. The viewer direction is determined
        ' by the Point of View (POV) in the Z direction remember in this case
        ' that backface culling is performed without translating to the viewer
        ' and simply based on the orientation of the object. Therefore the
        ' viewer coodinates are the direct opposite of the POV or -POV 
        ' or in this case POV. Remember that the
        ' backface determination is made by a normal dot product (dp) 
        ' computation using any point on the object and the viewer
        ' coordinates. This is done only in the Z direction that is the
        ' only direction that is necessary to compute. The dp is computed
        'independently for each triangle in the object.

        Return 0 * Me.P(0).X + 0 * Me.P(0).Y + Me.POV * Me.P(0).Z

    End Function

    Public Sub DrawCube()

        Dim i As Integer
        Dim bCanDraw As Boolean

        '-----------------------------------------------------------------
        'If all rendering settings are checked, this routine should return this result:
        'Unculled Faces; 1 2 5 6 7 9 10 12

        'Draws the faces of the cube utilizing a provided graphics object

        'First, clear the faces text
        Me.txtFaces.Text = ""

        ' First, clear the screen
        Me.GFX.Clear(Color.AliceBlue)

        ' Now draw the remaining faces
        If Me.mnuBackFace.Checked = True Then
            bCanDraw = True
        End If

        For i = 1 To 12

            ' With culling off every triangle is drawn; with it on, only those with a positive
            ' DotProduct.
            If ((bCanDraw And (Me.T(i).DotProduct > 0)) Or (Not bCanDraw)) Then

                If Me.mnuShade.Checked = True Then
                    ' Shade (Fill) Triangle
                    Me.FillTriangle(Me.T(i).p1, Me.T(i).p2, Me.T(i).p3)
                End If

                ' Draw Triangle
                Me.DrawLine(Me.T(i).p1, Me.T(i).p2)
                Me.DrawLine(Me.T(i).p2, Me.T(i).p3)
                Me.DrawLine(Me.T(i).p3, Me.T(i).p1)

                'Record drawn faces
                Me.txtFaces.Text = Me.txtFaces.Text & i & " "

            End If

        Next

        'Finally, tell the control to redraw the screen
        Me.PictureBox1.Invalidate()

    End Sub

    Public Sub DrawLine(ByVal p1 As Integer, ByVal p2 As Integer)

        Dim xp1 As Single
        Dim xp2 As Single
        Dim yp1 As Single
        Dim yp2 As Single

        'Draws a line given points p1 and p2

        ' The calculations rely on the rendering settings
        If Me.mnuProjection.Checked = True Then
            xp1 = ((Me.P(p1).X * Me.POV) / (Me.POV + Me.P(p1).Z)) + Me.OffsetX
            yp1 = ((Me.P(p1).Y * Me.POV) / (Me.POV + Me.P(p1).Z)) + Me.OffsetY
            xp2 = ((Me.P(p2).X * Me.POV) / (Me.POV + Me.P(p2).Z)) + Me.OffsetX
            yp2 = ((Me.P(p2).Y * Me.POV) / (Me.POV + Me.P(p2).Z)) + Me.OffsetY
        Else
            xp1 = Me.P(p1).X + Me.OffsetX
            yp1 = Me.P(p1).Y + Me.OffsetY
            xp2 = Me.P(p2).X + Me.OffsetX
            yp2 = Me.P(p2).Y + Me.OffsetY
        End If

        ' Draw Line using provided graphics object
        Me.GFX.DrawLine(Pens.Blue, xp1, yp1, xp2, yp2)

    End Sub

    Public Sub FillTriangle(ByRef p1 As Integer, ByRef p2 As Integer, ByRef p3 As Integer)

        '-----------------------------------------------------

        ' Another way to draw the surfaces is to use the DrawLine function draw
        ' a row of pixels from line to line to fill in the entire area of the figure.
        ' In other words, starting at the initial x and the y values where yi
        ' and yf are the initial and final y values. 
        ' From z/(x-x1) = (z2-z1)/(x2-x1), compute z 
        ' Where x1, x2 are the triangle sides on each iteration and x1 < x2.

        ' Or a faster, solid fill method is available from the GDI for projections with simpler
        ' coordinates.

        '-----------------------------------------------------

        ' Here we just shade the object using FillPolygon:

        Dim pts(2) As Drawing.PointF

        ' The corners follow the same rendering settings as DrawLine.
        If Me.mnuProjection.Checked = True Then
            pts(0).X = ((Me.P(p1).X * Me.POV) / (Me.POV + Me.P(p1).Z)) + Me.OffsetX
            pts(0).Y = ((Me.P(p1).Y * Me.POV) / (Me.POV + Me.P(p1).Z)) + Me.OffsetY
            pts(1).X = ((Me.P(p2).X * Me.POV) / (Me.POV + Me.P(p2).Z)) + Me.OffsetX
            pts(1).Y = ((Me.P(p2).Y * Me.POV) / (Me.POV + Me.P(p2).Z)) + Me.OffsetY
            pts(2).X = ((Me.P(p3).X * Me.POV) / (Me.POV + Me.P(p3).Z)) + Me.OffsetX
            pts(2).Y = ((Me.P(p3).Y * Me.POV) / (Me.POV + Me.P(p3).Z)) + Me.OffsetY
        Else
            pts(0).X = Me.P(p1).X + Me.OffsetX
            pts(0).Y = Me.P(p1).Y + Me.OffsetY
            pts(1).X = Me.P(p2).X + Me.OffsetX
            pts(1).Y = Me.P(p2).Y + Me.OffsetY
            pts(2).X = Me.P(p3).X + Me.OffsetX
            pts(2).Y = Me.P(p3).Y + Me.OffsetY
        End If

        'Draw the filled polygon
        Me.GFX.FillPolygon(Brushes.Red, pts)

    End Sub
#End Region

End Class
