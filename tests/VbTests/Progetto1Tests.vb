Imports DxVBLibA

Public Class Progetto1Tests

    <Fact>
    Public Sub AudioPathsPlayBothSegmentsTheListenerSwingsAndOpenCloseReplayAndStop()
        Dim f As Form = CType(Activator.CreateInstance(Reflection.Assembly.Load("Progetto1").GetType("Progetto1.Form1"), True), Form)
        f.Show()
        Dim dmp As DirectMusicPerformance8 = CType(GetMember(f, "DMP"), DirectMusicPerformance8)
        Dim seg1 As DirectMusicSegment8 = CType(GetMember(f, "seg1"), DirectMusicSegment8)
        Try
            Assert.True(dmp.IsPlaying(seg1, Nothing))
            Assert.True(dmp.IsPlaying(CType(GetMember(f, "seg2"), DirectMusicSegment8), Nothing))
            Assert.NotSame(GetMember(f, "buffer3D1"), GetMember(f, "buffer3D2"))
            Click(f, "Timer1_Tick")
            Dim expected As Double = 3 * Math.Sin(DateAndTime.Timer * 3)
            Dim v As D3DVECTOR
            CType(GetMember(f, "Listener"), DirectSound3DListener8).GetPosition(v)
            Assert.InRange(v.x - expected, -0.2, 0.2)
            Assert.Equal(0.0F, v.y + v.z)
            Click(f, "Command2_Click")
            Assert.False(dmp.IsPlaying(seg1, Nothing))
            Assert.Null(GetMember(f, "seg1"))
            Click(f, "Command1_Click")
            seg1 = CType(GetMember(f, "seg1"), DirectMusicSegment8)
            Assert.True(dmp.IsPlaying(seg1, Nothing))
        Finally
            f.Close()
        End Try
        Assert.False(dmp.IsPlaying(seg1, Nothing))
        Assert.Null(GetMember(f, "DMP"))
    End Sub

End Class
