''' <summary>
''' Creates the cube form from the miviLio assembly through its non-public constructor and runs its
''' menu handlers by name: stop, step, reverse and start change the timer and DeltaTheta,
''' non-numeric input boxes leave settings unchanged, and the web-site item hands its address to an
''' xdg-open found first on PATH.
''' </summary>
Public Class MiviLioTests

    ''' <summary>
    ''' Reads the X field of element 1 of the form's P array, so a step of the cube can be seen as a
    ''' change in that value.
    ''' </summary>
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
            ' With the timer stopped, only the step handler can move the corner, so any change
            ' comes from it.
            Click(f, "mnuStep_Click")
            Assert.NotEqual(start, CornerX(f))
            Dim theta As Single = CSng(GetMember(f, "DeltaTheta"))
            Click(f, "mnuReverse_Click")
            ' Reverse negates DeltaTheta exactly and keeps its size.
            Assert.Equal(-theta, CSng(GetMember(f, "DeltaTheta")))
            Click(f, "mnuStart_Click")
            Assert.True(CType(GetMember(f, "Timer1"), Timer).Enabled)
        Finally
            CType(f, Form).Close()
        End Try
    End Sub

    <Fact>
    Public Sub TextThatIsNoNumberLeavesAngleViewAndInterval()
        Dim f As Object = Activator.CreateInstance(Reflection.Assembly.Load("miviLio").GetType("miviLio.frmMain"), True)
        CType(f, Form).Show()
        ' Each input box is answered with OK on text that is no number
        Dim t As New Timer With {.Interval = 20}
        AddHandler t.Tick, Sub()
                               Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Modal)
                               If box Is Nothing Then Return
                               box.Controls.OfType(Of TextBox)().First().Text = "abc"
                               CType(box.AcceptButton, Button).PerformClick()
                           End Sub
        t.Start()
        Try
            Dim pov As Single = CSng(GetMember(f, "POV"))
            For Each handler As String In {"mnuAngle_Click", "mnuPoint_Click", "mnuSpeed_Click"}
                Click(f, handler)
            Next
            ' After all three rejected inputs, DeltaTheta, POV and the timer interval are still at
            ' their starting values.
            Assert.Equal(0.02F, CSng(GetMember(f, "DeltaTheta")))
            Assert.Equal(pov, CSng(GetMember(f, "POV")))
            Assert.Equal(25, CType(GetMember(f, "Timer1"), Timer).Interval)
        Finally
            t.Dispose()
            CType(f, Form).Close()
        End Try
    End Sub

    <Fact>
    Public Sub WebSiteHandsTheAddressToXdgOpen()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "h43_033_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(IO.Path.Combine(dir, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > """ & dir & "/opened.txt""" & vbLf)
        Process.Start("chmod", "+x """ & dir & "/xdg-open""").WaitForExit()
        Dim path As String = Environment.GetEnvironmentVariable("PATH")
        ' The folder goes in front of PATH so this xdg-open is found before any other; the old
        ' PATH is put back in Finally.
        Environment.SetEnvironmentVariable("PATH", dir & ":" & path)
        Dim f As Object = Activator.CreateInstance(Reflection.Assembly.Load("miviLio").GetType("miviLio.frmMain"), True)
        Try
            Click(f, "mnuWebSite_Click")
            Dim opened As String = IO.Path.Combine(dir, "opened.txt")
            ' The script runs as a separate process, so the test waits until the file exists and
            ' ends with the newline that echo writes last.
            PumpUntil(Function() IO.File.Exists(opened) AndAlso IO.File.ReadAllText(opened).EndsWith(vbLf))
            Assert.Equal("http://www.cube-demo.example/3d/", IO.File.ReadAllText(opened).TrimEnd())
        Finally
            CType(f, Form).Dispose()
            Environment.SetEnvironmentVariable("PATH", path)
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

End Class
