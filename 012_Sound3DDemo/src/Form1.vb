' Plays one looping mono WAV file as a DirectSound 3D source and lets the user move that source
' and the listener on a top-down map. Load must create the device and the primary-buffer listener
' before StartSound, because the secondary buffer needs DS_Device. Left drag places the sound,
' with its height taken from the height slider. Right drag moves the listener, and the direction
' slider turns it. The listener and the sound buffer are both deferred, so each setter calls
' CommitDeferredSettings to make a change audible, and the PictureBox repaints from the current
' positions.
Imports Microsoft.DirectX.DirectSound

Public Class Form1

#Region "Startup stuff"

    Private DS_Device As Device
    Private DS_Listener As Listener3D
    ''' <summary>
    ''' Holds the buffer from the latest StartSound call; the mouse, slider and paint handlers read
    ''' it, so they depend on StartSound having run.
    ''' </summary>
    Private Sound3D As Buffer3D

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        InitSounds()
        ' The file is looked for next to the executable; a volume of 0 becomes 0 * 100 = 0, which
        ' is full volume.
        StartSound(Application.StartupPath & "\AudioMono.wav", 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Caches the last front vector given to SetListenerOrientation so Paint can draw the facing
    ''' direction.
    ''' </summary>
    Private ListenerFront As Microsoft.DirectX.Vector3

    Private Sub InitSounds()
        DS_Device = New Device
        DS_Device.SetCooperativeLevel(Me.Handle, CooperativeLevel.Priority)
        ' Get the primary buffer
        Dim DS_PrimaryBuffer As Buffer
        Dim DS_BufferDescription As New BufferDescription()
        DS_BufferDescription.PrimaryBuffer = True
        ' Control3D on the primary buffer is what allows a Listener3D to be built from it.
        DS_BufferDescription.Control3D = True
        DS_PrimaryBuffer = New Buffer(DS_BufferDescription, DS_Device)
        DS_Listener = New Listener3D(DS_PrimaryBuffer)
        ' While deferral is off, the Doppler factor below takes effect at once; deferral is then
        ' turned on so later listener changes wait for a commit.
        DS_Listener.Deferred = False

        ' Doppler effect
        DS_Listener.DopplerFactor = 10.0F

        DS_Listener.Deferred = True

        ' Called after deferral is enabled; the orientation setter commits by itself.
        SetListenerOrientationFromSliderPosition()

    End Sub


    Friend Sub StartSound(ByVal SoundFileName As String, ByVal Xpos As Single, ByVal Ypos As Single, ByVal Volume As Integer)
        ' Create a secondary sound buffer for the Wav file

        ' Buffer description
        Dim DS_BufferDesc As New BufferDescription

        ' We need to deffer we we want to tweek this buffer
        ' The settings is commited when we call Play()
        DS_BufferDesc.Control3D = True ' To control the 3D aspects of the buffer

        ' ControlVolume is required for the Volume assignment below, and Control3D is required to
        ' wrap the buffer in Buffer3D.
        DS_BufferDesc.ControlVolume = True
        DS_BufferDesc.ControlFrequency = True

        DS_BufferDesc.Guid3DAlgorithm = DSoundHelper.Guid3DAlgorithmDefault

        Dim DS_SBuffer As SecondaryBuffer
        ' DirectSound 3D buffers need a mono source, which is why the file loaded is a mono WAV.
        DS_SBuffer = New SecondaryBuffer(SoundFileName, DS_BufferDesc, DS_Device)

        ' Set volume. Note: -9600 = Silence; 0 = Full volume
        DS_SBuffer.Volume = Volume * 100

        'The sound in this secondary buffer is placed in the secondary buffer's 3D space.
        Sound3D = New Buffer3D(DS_SBuffer)

        ' Use a normal 3D sound mode
        Sound3D.Mode = Mode3D.Normal

        ' Within 50 units of the listener the sound plays at full volume; beyond that it fades
        ' with distance, and one map pixel equals one unit.
        Sound3D.MinDistance = 50.0F ' Applies to normal 3D sound mode

        ' Set the startup position
        Sound3D.Position = New Microsoft.DirectX.Vector3(0, 0, 20)

        ' The startup position (0, 0, 20) is set before deferral and applies at once; it is drawn
        ' 20 pixels above the centre.
        Sound3D.Deferred = True

        ' Play the sound, looping
        DS_SBuffer.Play(0, BufferPlayFlags.Looping)
    End Sub

#End Region

    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        ' The centre of the picture box is the world origin, and screen Y grows downward while Z
        ' grows upward, hence Yorigin - e.Y.
        Dim Xorigin As Integer = PictureBox1.Width \ 2
        Dim Yorigin As Integer = PictureBox1.Height \ 2
        If e.Button = MouseButtons.Left Then
            ' For a 400x300 box, a click at (250, 100) gives x = 50 and z = 50.
            SetSoundPosition(-Xorigin + e.X, CInt(trkHeight.Value), Yorigin - e.Y)
            PictureBox1.Invalidate()
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            SetListenerPosition(-Xorigin + e.X, 0, Yorigin - e.Y)
            PictureBox1.Invalidate()
        End If
    End Sub

    Private Sub trkHeight_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkHeight.Scroll
        ' Only Y changes, and Paint does not draw Y, so the map is not invalidated.
        SetSoundPosition(Sound3D.Position.X, CInt(trkHeight.Value), Sound3D.Position.Z)
    End Sub

    Private Sub trk_ListenerDirection_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trk_ListenerDirection.Scroll
        SetListenerOrientationFromSliderPosition()
    End Sub

    Private Sub SetSoundPosition(ByVal x As Single, ByVal y As Single, ByVal z As Single)
        Dim p As New Microsoft.DirectX.Vector3(x, y, z)
        Sound3D.Position = p
        ' The listener commit also applies the deferred position of the sound buffer.
        DS_Listener.CommitDeferredSettings()
        lblSoundPos.Text = p.X.ToString & ", " & p.Y.ToString & ", " & p.Z.ToString
    End Sub

    Private Sub SetListenerPosition(ByVal x As Single, ByVal y As Single, ByVal z As Single)
        Dim p As New Microsoft.DirectX.Vector3(x, y, z)
        DS_Listener.Position = p
        DS_Listener.CommitDeferredSettings()
        lbl_ListenerPos.Text = p.X.ToString & ", " & p.Y.ToString & ", " & p.Z.ToString
    End Sub

    Private Sub SetListenerOrientationFromSliderPosition()
        ' Convert angle to radians
        Dim SliderAngle As Single = CSng(trk_ListenerDirection.Value * Math.PI / 180)

        ' Set direction
        SetListenerOrientation(New Microsoft.DirectX.Vector3( _
            CType(Math.Sin(SliderAngle), Single), _
            CType(0, Single), _
            CType(Math.Cos(SliderAngle), Single) _
        ), _
        New Microsoft.DirectX.Vector3(0, 1, 0) _
        )

        PictureBox1.Invalidate()
    End Sub

    Private Sub SetListenerOrientation(ByVal front As Microsoft.DirectX.Vector3, ByVal top As Microsoft.DirectX.Vector3)
        Dim p As New Listener3DOrientation
        p.Top = top
        p.Front = front
        DS_Listener.Orientation = p
        DS_Listener.CommitDeferredSettings()
        ListenerFront = front
    End Sub

#Region "Drawings the monitor"

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Dim g As Graphics

        Dim ListenerPos As Microsoft.DirectX.Vector3 = DS_Listener.Position
        Dim SoundPos As Microsoft.DirectX.Vector3 = Sound3D.Position

        Dim Xorigin As Integer = PictureBox1.Width \ 2
        Dim Yorigin As Integer = PictureBox1.Height \ 2

        g = e.Graphics

        ' Set up the ability to draw smooth lines and shapes.
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' Draw origin
        g.DrawLine(Pens.Black, Xorigin, 0, Xorigin, PictureBox1.Height)
        g.DrawLine(Pens.Black, 0, Yorigin, PictureBox1.Width, Yorigin)

        ' Draw the Listener's direction vector
        Using ListenerPen As New Pen(Color.Black, 16.0F)
            g.DrawLine(ListenerPen, _
                       CSng(Xorigin + ListenerPos.X), _
                       CSng(Yorigin - ListenerPos.Z), _
                       CSng(Xorigin + ListenerPos.X + ListenerFront.X * 10.0F), _
                       CSng(Yorigin - ListenerPos.Z - ListenerFront.Z * 10.0F) _
                      )
        End Using

        ' Draw the listener
        g.FillEllipse(Brushes.Green, Xorigin + (ListenerPos.X - 4), Yorigin - (ListenerPos.Z + 4), 8, 8)
        ' The -4 and +4 offsets centre the 8x8 circle on the position; +4 is added to Z because
        ' screen Y is inverted.
        g.DrawEllipse(Pens.Black, Xorigin + (ListenerPos.X - 4), Yorigin - (ListenerPos.Z + 4), 8, 8)

        ' Draw the sound
        g.FillEllipse(Brushes.Red, Xorigin + (SoundPos.X - 4), Yorigin - (SoundPos.Z + 4), 8, 8)
        g.DrawEllipse(Pens.Black, Xorigin + (SoundPos.X - 4), Yorigin - (SoundPos.Z + 4), 8, 8)

    End Sub


#End Region

End Class
