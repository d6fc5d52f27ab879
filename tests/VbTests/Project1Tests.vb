Imports System.IO
Imports System.Reflection
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class Project1Tests

    ''' <summary>
    ''' The assembly is loaded by name once and shared by every test in the class, so both tests
    ''' create their forms from the same loaded code.
    ''' </summary>
    Private Shared ReadOnly P1 As Assembly = Assembly.Load("Project1")

    ''' <summary>
    ''' Invokes a public shared method of mod_MCI with the alias as its only argument and passes the
    ''' result through Val, so a numeric string or a number both come back as a Double the tests can
    ''' compare directly.
    ''' </summary>
    Private Shared Function Mci(ByVal name As String, ByVal aliasName As String) As Double
        Return Val(P1.GetType("Project1.mod_MCI").GetMethod(name).Invoke(Nothing, New Object() {aliasName}))
    End Function

    ''' <summary>
    ''' Calls the array's shared Click handler with the indexed button as sender, so the handler can
    ''' tell which deck was pressed, as a real click on that button would.
    ''' </summary>
    Private Shared Sub Press(ByVal f As Object, ByVal buttons As String, ByVal index As Short)
        Run(f, buttons & "_Click", CType(GetMember(f, buttons), ButtonArray)(index), EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub DeckPlaysPausesResumesAndStopsShowingTimeAndProgress()
        Dim f As Form = CType(Activator.CreateInstance(P1.GetType("Project1.Form1"), True), Form)
        f.Show()
        Try
            ' Deck 1 gets the sample from the Samples folder under the test output. The times and
            ' bar maximum asserted below assume this sample lasts six seconds.
            CType(GetMember(f, "txtFileName"), TextBoxArray)(1).Text = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Samples", "TrackB.mp3")
            Press(f, "cmdPlay", 1)
            Click(f, "Timer1_Tick")
            Assert.Equal("00:00:00 - 00:00:06", CType(GetMember(f, "lblTime"), LabelArray)(1).Text)
            Assert.Equal(6, CType(GetMember(f, "ProgBar"), ProgressBarArray)(1).Maximum)

            Press(f, "cmdPause", 1)
            Assert.Equal("Resume", CType(GetMember(f, "cmdPause"), ButtonArray)(1).Text)
            ' Pausing must freeze the position: a reading taken before a 300 ms sleep and one
            ' taken after it must be equal.
            Dim paused As Double = Mci("MP3_GetPosition", "MyTrackB")
            Threading.Thread.Sleep(300)
            Assert.Equal(paused, Mci("MP3_GetPosition", "MyTrackB"))
            Press(f, "cmdPause", 1)
            Assert.Equal("Pause", CType(GetMember(f, "cmdPause"), ButtonArray)(1).Text)
            ' After a little over a second of play the next tick shows 00:00:01 and puts the bar
            ' at 1, because the bar counts whole seconds up to its maximum of 6.
            Threading.Thread.Sleep(1100)
            Click(f, "Timer1_Tick")
            Assert.StartsWith("00:00:01 - ", CType(GetMember(f, "lblTime"), LabelArray)(1).Text)
            Assert.Equal(1, CType(GetMember(f, "ProgBar"), ProgressBarArray)(1).Value)

            Press(f, "cmdStop", 1)
            ' After stop the length query returns 0, and the next tick then shows both times as
            ' zero.
            Assert.Equal(0, Mci("MP3_GetLenght", "MyTrackB"))
            Click(f, "Timer1_Tick")
            Assert.Equal("00:00:00 - 00:00:00", CType(GetMember(f, "lblTime"), LabelArray)(1).Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub VolumeAndFadesMoveTheDecksAndTheirLabels()
        Dim f As Form = CType(Activator.CreateInstance(P1.GetType("Project1.Form1"), True), Form)
        f.Show()
        Try
            Dim vol As HScrollBarArray = CType(GetMember(f, "ScrVol"), HScrollBarArray)
            Dim lbl As LabelArray = CType(GetMember(f, "lblVol"), LabelArray)
            Dim fade As HScrollBar = CType(GetMember(f, "ScrFade"), HScrollBar)
            ' Moving a volume bar updates its label at once as a percentage.
            vol(0).Value = 30
            Assert.Equal("30%", lbl(0).Text)

            ' The two readings show the crossover at 100. At 150 only deck 0 drops, to 200 − 150 =
            ' 50. At 40 only deck 1 drops, to 40, and its label follows.
            fade.Value = 150
            Assert.Equal({50, 100}, {vol(0).Value, vol(1).Value})
            fade.Value = 40
            Assert.Equal({100, 40}, {vol(0).Value, vol(1).Value})
            Assert.Equal("40%", lbl(1).Text)

            ' With the second fade option chosen, starting the fade first sets the decks to 0 and
            ' 100. The 200 ticks are enough for the fade to end, stop its timer and leave them at
            ' 100 and 0.
            CType(GetMember(f, "optFade"), RadioButtonArray)(1).Checked = True
            Click(f, "cmdFade_Click")
            Assert.Equal({0, 100}, {vol(0).Value, vol(1).Value})
            For i As Integer = 1 To 200
                Click(f, "tmrFade_Tick")
            Next
            Assert.False(CType(GetMember(f, "tmrFade"), Timer).Enabled)
            Assert.Equal({100, 0}, {vol(0).Value, vol(1).Value})
            Assert.Equal("100%", lbl(0).Text)
            Assert.Equal("0%", lbl(1).Text)
        Finally
            f.Close()
        End Try
    End Sub

End Class
