' Plays a mono sound through DirectSound with 3D positioning and moves it around the listener
' while it loops. On load the form opens the device, loads the sound into a 3D buffer and places
' the listener at the origin. Play starts looping playback and the timer. Each timer tick advances
' an angle and moves either the listener or the sound on a horizontal circle, then draws the point
' in the picture box. The track bar sets the circle's radius.
Imports Microsoft.DirectX
Imports Microsoft.DirectX.DirectSound
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Friend DS_Device As Device
    Private suono3D As Buffer3D
    Private ascol As Listener3D
    Dim suonoP As SecondaryBuffer
    Dim angoloX As Integer
    Dim dist As Integer
    ''' <summary>
    ''' Converts degrees to radians, for example 90 * rad ≈ 1.5708.
    ''' </summary>
    Const rad As Single = Math.PI / 180

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        creaAudio(Me)
        ' The path goes one folder above the startup folder. The playable buffer is returned, and
        ' its 3D wrapper comes back through the ByRef argument.
        suonoP = caricaSuono3D(Windows.Forms.Application.StartupPath + "\..\AudioMono.wav", suono3D)
        ascol = creaAscoltatore()
        ' Within MinDistance the sound stays at full volume. Beyond MaxDistance it stops getting
        ' quieter.
        suono3D.MaxDistance = 1000
        suono3D.MinDistance = 10
        dist = Me.TrackBar1.Value

    End Sub

    Private Sub creaAudio(ByVal fhWnd As System.Windows.Forms.Control)
        DS_Device = New Device()
        DS_Device.SetCooperativeLevel(fhWnd, CooperativeLevel.Priority)
    End Sub

    Public Function caricaSuono(ByVal fileSrc As String) As SecondaryBuffer

        Dim bd As New BufferDescription()
        bd.ControlVolume = True
        bd.ControlFrequency = True
        bd.ControlPan = True
        Return New SecondaryBuffer(fileSrc, bd, DS_Device)

    End Function

    Public Function caricaSuono3D(ByVal filesrc As String, ByRef s3D As Buffer3D) As SecondaryBuffer

        Dim bd As New BufferDescription()
        bd.Control3D = True
        bd.ControlVolume = True
        bd.ControlFrequency = True
        ' Control3D must be set before a Buffer3D can wrap this buffer, and DirectSound 3D buffers
        ' need mono data.
        bd.Guid3DAlgorithm = DSoundHelper.Guid3DAlgorithmHrtfFull
        Dim tmp As SecondaryBuffer
        tmp = New SecondaryBuffer(filesrc, bd, DS_Device)
        s3D = New Buffer3D(tmp)
        ' In normal mode the positions set on this buffer are world coordinates, so moving
        ' the listener changes what is heard.
        s3D.Mode = Mode3D.Normal
        Return tmp

    End Function

    Function creaAscoltatore() As Listener3D
        Dim ascol As Listener3D
        Dim primaryBuffer As Buffer = Nothing
        Dim Des As New BufferDescription()
        Des.PrimaryBuffer = True
        Des.Control3D = True
        ' The listener can only be built from the primary buffer, created here with Control3D.
        primaryBuffer = New Buffer(Des, DS_Device)
        ascol = New Listener3D(primaryBuffer)

        ascol.Position = New Vector3(0.0F, 0.0F, 0.0F)
        Dim L As Listener3DOrientation
        L.Front = New Vector3(0.0F, 0.0F, 1.0F)
        L.Top = New Vector3(0.0F, 1.0F, 0.0F)
        ' The listener faces +Z with +Y up, so the circle in the X-Z plane lies level around it.
        ascol.Orientation = L

        Return ascol
    End Function

    Private Sub BPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BPlay.Click
        ' Playback loops from position 0. The timer moves the sound only while playing.
        suonoP.Play(0, BufferPlayFlags.Looping)
        Timer1.Enabled = True
    End Sub

    Private Sub BStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BStop.Click
        suonoP.Stop()
        Timer1.Enabled = False
    End Sub

    'setta la nuova posizione 
    Public Sub setPosition()

        If (Me.ChangeListener.Checked = True) Then
            ' With angle 90 and radius 50 this gives about (0, 0, 50), directly in front. Listener
            ' changes are applied by the commit call.
            ascol.Position = New Vector3(CType(Math.Cos(angoloX * rad) * dist, Single), 0.0F, CType(Math.Sin(angoloX * rad) * dist, Single))
            ascol.CommitDeferredSettings()
        Else
            suono3D.Position = New Vector3(CType(Math.Cos(angoloX * rad) * dist, Single), 0.0F, CType(Math.Sin(angoloX * rad) * dist, Single))
        End If

        Dim gr As Graphics = PictureBox1.CreateGraphics
        Dim penna As New Pen(Color.White)
        gr.Clear(Color.Black)

        ' The position is scaled by 2 and offset by 100 pixels, so angle 0 and radius 50 gives the
        ' ellipse's top-left corner at (200, 100).
        gr.DrawEllipse(penna, CType((Math.Cos(angoloX * rad) * dist * 2) + 100, Single), CType((Math.Sin(angoloX * rad) * dist * 2) + 100, Single), 10, 10)
        penna.Dispose()
        gr.Dispose()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' At 15 degrees per tick, one full circle takes 24 ticks.
        angoloX += 15
        setPosition()
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        ' The new radius is used on the next timer tick.
        dist = Me.TrackBar1.Value

    End Sub
End Class
