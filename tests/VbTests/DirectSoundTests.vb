Imports Microsoft.DirectX
Imports Microsoft.DirectX.DirectSound

Public Class DirectSoundTests

    ' Under the test host Application.StartupPath is the host's folder: the parts look for their
    ' sound file there (031 in the folder above it).
    Private Shared Sub PlaceSound(ByVal folder As String)
        Dim target As String = IO.Path.Combine(folder, "AudioMono.wav")
        ' The file is copied only if it is not there yet, so repeated runs reuse the earlier copy.
        If Not IO.File.Exists(target) Then IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AudioMono.wav"), target)
    End Sub

    Private Shared Function Pos(ByVal v As Vector3) As String
        ' Joins the three coordinates into one string, for example "36, 0, 61", so a whole
        ' position can be compared in one assert.
        Return v.X & ", " & v.Y & ", " & v.Z
    End Function

    <Fact>
    Public Sub Sound3DDemoMovesSourceAndListenerAndDrawsThem()
        PlaceSound(Application.StartupPath)
        Dim f As New Sound3D_Demo.Form1()
        f.Show()
        Try
            Dim sound As Buffer3D = CType(GetMember(f, "Sound3D"), Buffer3D)
            Dim listener As Listener3D = CType(GetMember(f, "DS_Listener"), Listener3D)
            Dim box As PictureBox = CType(GetMember(f, "PictureBox1"), PictureBox)
            Assert.Equal("0, 0, 20", Pos(sound.Position))
            ' A left-button move 36 pixels right of and 61 pixels above the box's centre must put
            ' the sound at X 36, Z 61: screen up maps to +Z and the height Y stays 0.
            Run(f, "PictureBox1_MouseMove", box, New MouseEventArgs(MouseButtons.Left, 1, box.Width \ 2 + 36, box.Height \ 2 - 61, 0))
            Assert.Equal("36, 0, 61", Pos(sound.Position))
            Assert.Equal("36, 0, 61", CType(GetMember(f, "lblSoundPos"), Label).Text)
            ' The right button moves the listener instead, to -20 across and 30 up, that is (-20,
            ' 0, 30).
            Run(f, "PictureBox1_MouseMove", box, New MouseEventArgs(MouseButtons.Right, 1, box.Width \ 2 - 20, box.Height \ 2 - 30, 0))
            Assert.Equal("-20, 0, 30", Pos(listener.Position))
            Assert.Equal("-20, 0, 30", CType(GetMember(f, "lbl_ListenerPos"), Label).Text)
            CType(GetMember(f, "trkHeight"), TrackBar).Value = 25
            ' The height bar's value 25 becomes the sound's Y, and the X and Z set by the mouse
            ' stay as they were.
            Click(f, "trkHeight_Scroll")
            Assert.Equal("36, 25, 61", Pos(sound.Position))
            CType(GetMember(f, "trk_ListenerDirection"), TrackBar).Value = 90
            Click(f, "trk_ListenerDirection_Scroll")
            Dim front As Vector3 = CType(GetMember(f, "ListenerFront"), Vector3)
            ' A direction of 90 turns the listener's front vector to point along +X; the check is
            ' to four decimal places.
            Assert.Equal(1.0F, front.X, 4)
            Assert.Equal(0.0F, front.Z, 4)
            ' The sound is drawn in red at its mouse point and the listener in green; the
            ' listener's pixel is checked one column left of its point.
            Assert.Equal(Color.Red.ToArgb(), PaintedPixel(box, box.Width \ 2 + 36, box.Height \ 2 - 61).ToArgb())
            Assert.Equal(Color.Green.ToArgb(), PaintedPixel(box, box.Width \ 2 - 21, box.Height \ 2 - 30).ToArgb())
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Suono3DCirclesTheSoundOrTheListenerWhilePlaying()
        ' This form looks for its sound in the folder above the host's folder.
        PlaceSound(IO.Path.Combine(Application.StartupPath, ".."))
        Dim f As New suono3D.Form1()
        f.Show()
        Try
            Dim timer As Timer = CType(GetMember(f, "Timer1"), Timer)
            Click(f, "BPlay_Click")
            Assert.True(timer.Enabled)
            Click(f, "Timer1_Tick")
            Dim sound As Buffer3D = CType(GetMember(f, "suono3D"), Buffer3D)
            ' One tick puts the sound on a circle of radius 7 at an angle of pi/12 (15 degrees): X
            ' = 7 cos 15° ≈ 6.7615 and Z = 7 sin 15° ≈ 1.8117.
            Assert.Equal(7 * Math.Cos(Math.PI / 12), sound.Position.X, 4)
            Assert.Equal(7 * Math.Sin(Math.PI / 12), sound.Position.Z, 4)
            CType(GetMember(f, "ChangeListener"), CheckBox).Checked = True
            CType(GetMember(f, "TrackBar1"), TrackBar).Value = 20
            Click(f, "TrackBar1_Scroll")
            ' With ChangeListener ticked and the bar at 20, the next tick moves the listener
            ' instead, on radius 20 at pi/6: X ≈ 17.3205 and Z = 10. The sound keeps its first
            ' position.
            Click(f, "Timer1_Tick")
            Dim listener As Listener3D = CType(GetMember(f, "ascol"), Listener3D)
            Assert.Equal(20 * Math.Cos(Math.PI / 6), listener.Position.X, 4)
            Assert.Equal(10.0, listener.Position.Z, 4)
            Assert.Equal(7 * Math.Cos(Math.PI / 12), sound.Position.X, 4)
            Click(f, "BStop_Click")
            Assert.False(timer.Enabled)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DirectSoundTutorialOpensThePickedFilePlaysAndCloses()
        Dim f As New DirectSound_Tutorial.Form1()
        f.Show()
        Try
            Dim wav As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AudioMono.wav")
            Dim ofd As OpenFileDialog = CType(GetMember(f, "ofd"), OpenFileDialog)
            ' The wanted path is set on the dialog ahead of time, so pressing Open accepts it as
            ' it is.
            ofd.FileName = wav
            ' The file dialog is answered with Open once it shows.
            Dim t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   ' This tick runs inside the dialog's own message loop while
                                   ' btnSelFile_Click is still waiting; it presses the dialog's
                                   ' openSaveButton once any modal form is open.
                                   If Application.OpenForms.Cast(Of Form)().Any(Function(x) x.Modal) Then CType(GetMember(ofd, "openSaveButton"), Button).PerformClick()
                               End Sub
            t.Start()
            Click(f, "btnSelFile_Click")
            ' The timer is disposed only after the dialog has returned, so it cannot answer a
            ' later dialog.
            t.Dispose()
            Assert.Equal(wav, CType(GetMember(f, "txtFileSelected"), TextBox).Text)
            Assert.NotNull(GetMember(f, "_buffer"))
            CType(GetMember(f, "chkLoop"), CheckBox).Checked = True
            ' Ticking chkLoop must set the form's _loop flag.
            Assert.True(CBool(GetMember(f, "_loop")))
            Click(f, "btnPlay_Click")
            Click(f, "btnRewind_Click")
            Click(f, "btnStop_Click")
            Click(f, "btnClose_Click")
            ' btnClose_Click must dispose the form by itself.
            Assert.True(f.IsDisposed)
        Finally
            f.Close()
        End Try
    End Sub

End Class
