' Drives a small voice menu: the recognizer listens only for the phrases of the current menu, and
' each recognized phrase is shown, passed to a state machine, then spoken back. The status string
' and the loaded grammar must change together, so each menu switch calls LoadGrammar and then sets
' status. The microphone's audio level is mirrored on a progress bar.
Imports System.Globalization
Imports System.Speech.Recognition
Imports System.Speech.Synthesis

Public Class Form1

    WithEvents sr As New SpeechRecognizer
    WithEvents ss As New SpeechSynthesizer
    Private USA As New CultureInfo("en-US")
    ''' <summary>
    ''' Each array is one menu, and its words form the only grammar loaded while that menu is
    ''' active.
    ''' </summary>
    Private CMD_Start() As String = {"OPEN CHANNEL", "CLOSE CHANNEL", "SET VOLUME"}
    Private CMD_OpenChannel() As String = {"OPEN", "BACK", "ONE", "TWO", "THREE", "FOUR", "FIVE", "SIX", "SEVEN", "EIGHT", "NINE", "TEN"}
    Private CMD_SetVolume() As String = {"UP", "DOWN", "OK"}
    ''' <summary>
    ''' Holds "start", "open channel" or "set volume" and selects which branch of ExecCommand
    ''' interprets the next recognized phrase.
    ''' </summary>
    Private status As String = "start"


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sr.UnloadAllGrammars()
        LoadGrammar(CMD_Start)

        ss.SelectVoice("Microsoft Mike")
        sr.Enabled = True

    End Sub


    Private Sub LoadGrammar(ByRef cmd() As String)
        Dim cmdChoices As Choices

        Label1.Text = ""
        For i As Integer = 0 To cmd.Length - 1
            Label1.Text += cmd(i) + " "
        Next

        cmdChoices = New Choices(cmd)
        Dim gb As New GrammarBuilder(cmdChoices)
        gb.Culture = USA

        ' Dropping earlier grammars keeps only this menu's phrases recognizable, so words from
        ' another menu cannot fire.
        sr.UnloadAllGrammars()
        sr.LoadGrammar(New Grammar(gb))
    End Sub

    Private Sub ExecCommand(ByVal cmd As String)
        Select Case status
            Case "start"
                ' For example, "OPEN CHANNEL" here loads the channel words and moves to "open
                ' channel", where saying "OPEN" returns to this menu.
                Select Case cmd
                    Case "OPEN CHANNEL"
                        LoadGrammar(CMD_OpenChannel)
                        status = "open channel"
                    Case "CLOSE CHANNEL"
                        Exit Sub
                    Case "SET VOLUME"
                        LoadGrammar(CMD_SetVolume)
                        status = "set volume"
                End Select

            Case "open channel"
                Select Case cmd
                    Case "OPEN"
                        LoadGrammar(CMD_Start)
                        status = "start"
                    Case "BACK"
                    Case "ONE"
                    Case "TWO"
                    Case "THREE"
                    Case "FOUR"
                    Case "FIVE"
                    Case "SIX"
                    Case "SEVEN"
                    Case "HEIGHT"
                    Case "NINE"
                    Case "TEN"
                    Case "TWENTY"
                        Exit Sub
                End Select
            Case "close channel"
                Exit Sub


            Case "set volume"
                Select Case cmd
                    ' UP and DOWN leave grammar and status unchanged; only OK leaves this menu.
                    Case "UP"
                    Case "DOWN"
                        Exit Sub
                    Case "OK"
                        LoadGrammar(CMD_Start)
                        status = "start"

                End Select

            Case Else
                Exit Sub
        End Select

    End Sub

    Private Sub sr_SpeechRecognized(ByVal sender As Object, ByVal e As System.Speech.Recognition.SpeechRecognizedEventArgs) Handles sr.SpeechRecognized

        Label2.Text = e.Result.Text
        ExecCommand(e.Result.Text)

        ' Speaks the phrase read from Label2, which SpeakCompleted clears once speech ends.
        ss.SpeakAsync(Label2.Text)
    End Sub

    Private Sub synth_SpeakCompleted(ByVal sender As Object, ByVal e As System.Speech.Synthesis.SpeakCompletedEventArgs) Handles ss.SpeakCompleted
        Label2.Text = ""
    End Sub

    Private Sub sr_AudioLevelUpdated(ByVal sender As Object, ByVal e As System.Speech.Recognition.AudioLevelUpdatedEventArgs) Handles sr.AudioLevelUpdated
        ' AudioLevel ranges from 0 to 100, which fits the progress bar's default range.
        ProgressBar1.Value = e.AudioLevel
    End Sub



End Class
