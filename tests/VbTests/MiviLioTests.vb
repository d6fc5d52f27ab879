Public Class MiviLioTests

    Private Shared Function CornerX(ByVal f As Object) As Single
        Dim corner As Object = CType(GetMember(f, "P"), Array).GetValue(1)
        Return CSng(corner.GetType().GetField("X").GetValue(corner))
    End Function

    <Fact>
    Public Sub MenusStopStepReverseTheCube()
        Dim f As Object = Activator.CreateInstance(Reflection.Assembly.Load("miviLio").GetType("miviLio.frmMain"), True)
        CType(f, Form).Show()
        Try
            Click(f, "mnuStop_Click")
            Assert.False(CType(GetMember(f, "Timer1"), Timer).Enabled)
            Dim start As Single = CornerX(f)
            Click(f, "mnuStep_Click")
            Assert.NotEqual(start, CornerX(f))
            Dim theta As Single = CSng(GetMember(f, "DeltaTheta"))
            Click(f, "mnuReverse_Click")
            Assert.Equal(-theta, CSng(GetMember(f, "DeltaTheta")))
            Click(f, "mnuStart_Click")
            Assert.True(CType(GetMember(f, "Timer1"), Timer).Enabled)
        Finally
            CType(f, Form).Close()
        End Try
    End Sub

End Class
