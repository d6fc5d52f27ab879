Imports System.IO
Imports System.Reflection
Imports System.Speech.Recognition
Imports System.Threading

Public Class VoiceCommandsTests

    Private Shared Function Ctl(Of T)(ByVal f As Form, ByVal name As String) As T
        Return CType(f.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), T)
    End Function

    ' Runs the form with the phrases fed to its recogniser's microphone, on a thread that pumps the
    ' form's messages as the program's own would.
    Private Shared Sub Hear(ByVal phrases() As String, ByVal check As Action(Of Form, SpeechRecognizer))
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllLines(file, phrases)
        Environment.SetEnvironmentVariable("SPEECH_INPUT_FILE", file)
        Dim before As SynchronizationContext = SynchronizationContext.Current
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Try
            Using f As New VoiceCommands.Form1()
                check(f, Ctl(Of SpeechRecognizer)(f, "sr"))
            End Using
        Finally
            SynchronizationContext.SetSynchronizationContext(before)
            Environment.SetEnvironmentVariable("SPEECH_INPUT_FILE", Nothing)
        End Try
    End Sub

    Private Shared Sub PumpUntil(ByVal done As Func(Of Boolean))
        Dim limit As Date = Date.Now.AddSeconds(15)
        Do Until done() OrElse Date.Now > limit
            Application.DoEvents()
            Thread.Sleep(5)
        Loop
    End Sub

    <Fact>
    Public Sub MenusFollowTheRecognisedPhrasesAndOthersAreNotRecognised()
        Hear({"open channel", "set volume", "twenty", "Open", "SET   VOLUME", "ok"},
            Sub(f, sr)
                Dim menu As Label = Ctl(Of Label)(f, "Label1")
                Dim steps As New List(Of String)
                AddHandler sr.SpeechRecognized, Sub(s, e) steps.Add(e.Result.Text & " > " & menu.Text)
                f.Show()
                Assert.Equal("OPEN CHANNEL CLOSE CHANNEL SET VOLUME ", menu.Text)
                PumpUntil(Function() steps.Count = 4)
                Assert.Equal({"OPEN CHANNEL > OPEN BACK ONE TWO THREE FOUR FIVE SIX SEVEN EIGHT NINE TEN ",
                              "OPEN > OPEN CHANNEL CLOSE CHANNEL SET VOLUME ",
                              "SET VOLUME > UP DOWN OK ",
                              "OK > OPEN CHANNEL CLOSE CHANNEL SET VOLUME "}, steps)
            End Sub)
    End Sub

    <Fact>
    Public Sub PhraseIsShownSpokenBackAndTheLevelBarFollows()
        Hear({"set volume"},
            Sub(f, sr)
                Dim heard As Label = Ctl(Of Label)(f, "Label2")
                Dim bar As ProgressBar = Ctl(Of ProgressBar)(f, "ProgressBar1")
                Dim shown As String = Nothing
                Dim levels As New List(Of Integer)
                AddHandler sr.SpeechRecognized, Sub(s, e) shown = heard.Text
                AddHandler sr.AudioLevelUpdated, Sub(s, e) levels.Add(bar.Value)
                f.Show()
                PumpUntil(Function() shown IsNot Nothing AndAlso heard.Text = "")
                Assert.Equal("SET VOLUME", shown)
                Assert.Equal({60, 0}, levels)
                Assert.Equal("", heard.Text)
            End Sub)
    End Sub

End Class
