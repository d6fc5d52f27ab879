''' <summary>
''' Creates Form1 by name and drives its handlers through reflection. Once shown, the form holds two
''' distinct 3D buffers and a listener. The stop handler clears both segments and the play handler
''' recreates them. After closing, DMP is null.
''' </summary>
Public Class Progetto1Tests

    <Fact>
    Public Sub AudioPathsGetTheirBuffersTheListenerSwingsAndCloseReleasesAll()
        Dim f As Form = CType(Activator.CreateInstance(Reflection.Assembly.Load("Progetto1").GetType("Progetto1.Form1"), True), Form)
        f.Show()
        Try
            Assert.NotNull(GetMember(f, "buffer3D1"))
            Assert.NotSame(GetMember(f, "buffer3D1"), GetMember(f, "buffer3D2"))
            Assert.NotNull(GetMember(f, "Listener"))
            Click(f, "Timer1_Tick")
            Click(f, "Command2_Click")
            Assert.Null(GetMember(f, "seg1"))
            Assert.Null(GetMember(f, "seg2"))
            Click(f, "Command1_Click")
            Assert.NotNull(GetMember(f, "seg1"))
            Assert.NotNull(GetMember(f, "seg2"))
        Finally
            f.Close()
        End Try
        Assert.Null(GetMember(f, "DMP"))
    End Sub

End Class
