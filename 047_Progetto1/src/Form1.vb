' Plays a wave file and a MIDI file at the same time through DirectMusic, each on its own 3D audio
' path, and moves the listener back and forth along the x axis. Form1_Load sets up the
' performance, loader, audio paths, 3D buffers and listener, then starts both sounds and the
' timer. Timer1_Tick moves the listener on each tick. Command2 stops and unloads the segments,
' Command1 restarts them from disk, and FormClosed stops playback and drops every DirectX
' reference.
Option Strict Off
Option Explicit On

Imports DxVBLibA


Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    Dim DX8 As New DxVBLibA.DirectX8
    Dim DMP As DxVBLibA.DirectMusicPerformance8
    Dim DML As DxVBLibA.DirectMusicLoader8
    ''' <summary>
    ''' Taken from the primary buffer of the default path; it is the only object the timer moves.
    ''' </summary>
    Dim Listener As DxVBLibA.DirectSound3DListener8
    Dim audioPath As DxVBLibA.DirectMusicAudioPath8
    ''' <summary>
    ''' Each segment gets its own path, so each sound has its own 3D buffer and can be placed
    ''' separately.
    ''' </summary>
    Dim audioPath1 As DxVBLibA.DirectMusicAudioPath8
    Dim audioPath2 As DxVBLibA.DirectMusicAudioPath8
    Dim buffer3D1 As DxVBLibA.DirectSound3DBuffer8
    Dim buffer3D2 As DxVBLibA.DirectSound3DBuffer8
    Dim seg1 As DxVBLibA.DirectMusicSegment8
    Dim seg2 As DxVBLibA.DirectMusicSegment8

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        ' Stops and unloads whatever is playing first, so a second click does not leave the old
        ' copies downloaded on the same paths.
        Command2_Click(eventSender, eventArgs)

        seg1 = DML.LoadSegment(My.Application.Info.DirectoryPath & "\_Suoni\FUSION.WAV")
        seg2 = DML.LoadSegment(My.Application.Info.DirectoryPath & "\_Suoni\Beethoven's 5th Symphony.mid")

        seg1.Download(audioPath1)
        seg2.Download(audioPath2)

        ' The secondary flag lets both segments sound together rather than the second replacing
        ' the first as the primary segment.
        DMP.PlaySegmentEx(seg1, CONST_DMUS_SEGF_FLAGS.DMUS_SEGF_SECONDARY, 0, Nothing, audioPath1)
        DMP.PlaySegmentEx(seg2, CONST_DMUS_SEGF_FLAGS.DMUS_SEGF_SECONDARY, 0, Nothing, audioPath2)


    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click

        If Not seg1 Is Nothing Then
            DMP.StopEx(seg1, 0, 0)
            seg1.Unload(audioPath1)

            ' Clearing the field makes later stops, here or on close, skip a segment that is
            ' already unloaded.
            seg1 = Nothing
        End If

        If Not seg2 Is Nothing Then
            DMP.StopEx(seg2, 0, 0)
            seg2.Unload(audioPath2)
            seg2 = Nothing
        End If

    End Sub

    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim Info As DMUS_AUDIOPARAMS

        DMP = DX8.DirectMusicPerformanceCreate
        DML = DX8.DirectMusicLoaderCreate

        ' The default path is a dynamic 3D path with 16 performance channels, and the form's
        ' window handle is passed to the audio setup.
        DMP.InitAudio(Me.Handle.ToInt32, CONST_DMUS_AUDIO.DMUS_AUDIOF_ALL, Info, Nothing, CONST_DMUSIC_STANDARD_AUDIO_PATH.DMUS_APATH_DYNAMIC_3D, 16)

        audioPath = DMP.GetDefaultAudioPath()
        ' Each extra path has 128 channels and is created active, so it can play at once.
        audioPath1 = DMP.CreateStandardAudioPath(CONST_DMUSIC_STANDARD_AUDIO_PATH.DMUS_APATH_DYNAMIC_3D, 128, True)
        audioPath2 = DMP.CreateStandardAudioPath(CONST_DMUSIC_STANDARD_AUDIO_PATH.DMUS_APATH_DYNAMIC_3D, 128, True)

        buffer3D1 = audioPath1.GetObjectinPath(-5, CONST_DMUSIC_PATH.DMUS_PATH_BUFFER, 0, "GUID_ALL_OBJECTS", 0, "IID_IDirectSound3DBuffer")
        buffer3D2 = audioPath2.GetObjectinPath(-5, CONST_DMUSIC_PATH.DMUS_PATH_BUFFER, 0, "GUID_ALL_OBJECTS", 0, "IID_IDirectSound3DBuffer")
        Listener = audioPath.GetObjectinPath(0, CONST_DMUSIC_PATH.DMUS_PATH_PRIMARY_BUFFER, 0, Nothing, 0, "IID_IDirectSound3DListener")

        seg1 = DML.LoadSegment(My.Application.Info.DirectoryPath & "\_Suoni\FUSION.WAV")
        ' A segment must be downloaded to its path before it is played there.
        seg1.Download(audioPath1)

        seg2 = DML.LoadSegment(My.Application.Info.DirectoryPath & "\_Suoni\Beethoven's 5th Symphony.mid")
        seg2.Download(audioPath2)

        DMP.PlaySegmentEx(seg1, CONST_DMUS_SEGF_FLAGS.DMUS_SEGF_SECONDARY, 0, Nothing, audioPath1)
        DMP.PlaySegmentEx(seg2, CONST_DMUS_SEGF_FLAGS.DMUS_SEGF_SECONDARY, 0, Nothing, audioPath2)

        Me.Show()
        ' At 100 ms the listener position changes about ten times a second.
        Timer1.Interval = 100
        Timer1.Start()

    End Sub

    Private Sub Form1_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Timer1.Stop()

        ' A segment may already be Nothing if Command2 was clicked before closing.
        If Not seg1 Is Nothing Then
            DMP.StopEx(seg1, 0, 0)
            seg1.Unload(audioPath1)
        End If

        If Not seg2 Is Nothing Then
            DMP.StopEx(seg2, 0, 0)
            seg2.Unload(audioPath2)
        End If

        buffer3D1 = Nothing
        buffer3D2 = Nothing
        audioPath = Nothing
        audioPath1 = Nothing
        audioPath2 = Nothing
        seg1 = Nothing
        seg2 = Nothing
        Listener = Nothing
        DMP = Nothing
        DML = Nothing
        DX8 = Nothing
    End Sub
    ''' <summary>
    ''' DS3D_IMMEDIATE applies the new position at once instead of waiting for a deferred commit.
    ''' </summary>
    Private Sub SetBufferPosition(ByRef Buffer3D As DxVBLibA.DirectSound3DBuffer8, ByVal x As Single, ByVal y As Single, ByVal z As Single)

        Buffer3D.SetPosition(x, y, z, CONST_DS3DAPPLYFLAGS.DS3D_IMMEDIATE)

    End Sub
    Private Sub SetListener(ByVal x As Single, ByVal y As Single, ByVal z As Single)

        Listener.SetPosition(x, y, z, CONST_DS3DAPPLYFLAGS.DS3D_IMMEDIATE)

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Timer is seconds since midnight, so x swings between -3 and 3 with a period of 2π/3,
        ' about 2.1 s. At Timer = 0.5, x = 3·sin(1.5) ≈ 2.99.
        SetListener(3 * Math.Sin(DateAndTime.Timer * 3), 0, 0)

    End Sub
End Class
