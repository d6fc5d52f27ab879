Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class Form1

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' VB6 raised Change whenever a scroll bar's value changed, also when the fade set it from code;
        ' the upgrade kept Change only at the end of a scroll.
        AddHandler ScrFade.ValueChanged, Sub() ScrFade_Change(ScrFade.Value)
        For Each bar As HScrollBar In ScrVol
            AddHandler bar.ValueChanged, Sub(sender As Object, e As EventArgs) ScrVol_Change(ScrVol.GetIndex(sender), CType(sender, HScrollBar).Value)
        Next
    End Sub

#Region "Form Evens"
    ''' <summary>
    ''' Both aliases are stopped even if only one was ever played.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        'Beim Schliessen der Form alle Tracks stoppen
        Call MP3_Stop("MyTrackA")
        Call MP3_Stop("MyTrackB")

    End Sub
#End Region

#Region "Common Dialog Open"
    Private Sub cmdOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOpen.Click
        Dim Index As Short = cmdOpen.GetIndex(eventSender)
        Dim cdlg As System.Windows.Forms.OpenFileDialog
        cdlg = CD1Open
        cdlg.FileName = "" 'Damit er auch das letzte File anzeigt
        cdlg.Title = "Open Mp3 File"
        cdlg.Filter = "Mp3 Files (*.mp3)|*.mp3"

        cdlg.ShowDialog()

        ' FileName was cleared before the dialog opened, so on cancel it stays empty and the text
        ' box keeps its old path.
        If cdlg.FileName <> "" Then
            Select Case Index
                Case 0
                    txtFileName(0).Text = cdlg.FileName
                Case 1
                    txtFileName(1).Text = cdlg.FileName
            End Select
        End If
    End Sub
#End Region

#Region "Command Player Button"
    Private Sub cmdPause_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPause.Click
        Dim Index As Short = cmdPause.GetIndex(eventSender)

        ' The button caption holds the pause state: "Pause" means the track is playing.
        If cmdPause(Index).Text = "Pause" Then
            cmdPause(Index).Text = "Resume"
            Select Case Index
                Case 0
                    Call MP3_Pause("MyTrackA")
                Case 1
                    Call MP3_Pause("MyTrackB")
            End Select
        Else
            cmdPause(Index).Text = "Pause"
            Select Case Index
                Case 0
                    Call MP3_Resume("MyTrackA")
                Case 1
                    Call MP3_Resume("MyTrackB")
            End Select
        End If

    End Sub

    Private Sub cmdPlay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPlay.Click
        Dim Index As Short = cmdPlay.GetIndex(eventSender)

        'Neue Song Abspielen
        Select Case Index
            Case 0
                ' Each index is tied to one fixed alias, and pause, stop, volume and the time
                ' display use that same alias.
                Call MP3_Play(txtFileName(Index).Text, "MyTrackA")
            Case 1
                Call MP3_Play(txtFileName(Index).Text, "MyTrackB")
        End Select
    End Sub

    Private Sub cmdStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStop.Click
        Dim Index As Short = cmdStop.GetIndex(eventSender)

        Select Case Index
            Case 0
                Call MP3_Stop("MyTrackA")
            Case 1
                Call MP3_Stop("MyTrackB")
        End Select

    End Sub

#End Region

#Region "Player Track Volume"

    ''' <summary>
    ''' Index 0 sets track A and index 1 sets track B. The label shows the slider value from 0 to
    ''' 100 with a percent sign.
    ''' </summary>
    Private Sub ScrVol_Scroll_Renamed(ByRef Index As Short, ByVal newScrollValue As Integer)
        Select Case Index
            Case 0
                Call MP3_SetVolume("MyTrackA", newScrollValue)
            Case 1
                Call MP3_SetVolume("MyTrackB", newScrollValue)
        End Select

        lblVol(Index).Text = CStr(newScrollValue) & "%"

    End Sub

    Private Sub ScrVol_Change(ByRef Index As Short, ByVal newScrollValue As Integer)
        ScrVol_Scroll_Renamed(Index, newScrollValue)
    End Sub
#End Region

#Region "Manuel und Auto fade"
    ''' <summary>
    ''' The fade slider runs from 0 to 200 and both sliders are at 100 at its centre. Above 100,
    ''' track A's slider drops, so 150 gives A 50 and B 100. Below 100, track B's slider drops, so
    ''' 40 gives A 100 and B 40.
    ''' </summary>
    Private Sub ScrFade_Scroll_Renamed(ByVal newScrollValue As Integer)
        If newScrollValue >= 100 Then
            'Track A leiser richtung 0 werden lassen
            ScrVol(0).Value = 100 - (newScrollValue - 100)
        Else
            ScrVol(0).Value = 100
        End If

        If newScrollValue <= 100 Then
            'Track B Lauter werden lassen
            ScrVol(1).Value = newScrollValue
        Else
            ScrVol(1).Value = 100
        End If
    End Sub

    Private Sub ScrFade_Change(ByVal newScrollValue As Integer)
        ScrFade_Scroll_Renamed(newScrollValue)

    End Sub

    ''' <summary>
    ''' The slider jumps to the start of the chosen direction. A to B starts at 0 (only A at full),
    ''' and B to A starts at 200 (only B at full).
    ''' </summary>
    Private Sub cmdFade_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFade.Click
        If optFade(0).Checked Then
            ScrFade.Value = 0
        End If
        If optFade(1).Checked Then
            ScrFade.Value = 200
        End If
        tmrFade.Enabled = True
    End Sub

    ''' <summary>
    ''' Each 50 ms tick moves one step, so a full fade of 200 steps takes about 10 seconds.
    ''' </summary>
    Private Sub tmrFade_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrFade.Tick
        If optFade(0).Checked Then
            ScrFade.Value = ScrFade.Value + 1
        End If
        If optFade(1).Checked Then
            ScrFade.Value = ScrFade.Value - 1
        End If
        ' The timer stops at either end, so switching the option during a fade reverses it until
        ' it reaches the other end.
        If ScrFade.Value = 0 Or ScrFade.Value = 200 Then
            tmrFade.Enabled = False
        End If
    End Sub

#End Region

#Region "Timer"

    ''' <summary>
    ''' Every call to Get_TimeFormat overwrites DHMS, so each result must be read before the next
    ''' call.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        'Weiteres anzeigen der Track Position und der Laenge des Tracks
        Dim strTime As String
        Call Get_TimeFormat(MP3_GetPosition("MyTrackA"), True)
        strTime = DHMS.Hours & ":" & DHMS.Minutes & ":" & DHMS.Seconds

        Call Get_TimeFormat(MP3_GetLenght("MyTrackA"), True)
        strTime = strTime & " - " & DHMS.Hours & ":" & DHMS.Minutes & ":" & DHMS.Seconds

        'UPDATE The Label!
        lblTime(0).Text = strTime

        'Progress Bar
        On Error Resume Next
        'Track Lenght setzen
        ProgBar(0).Maximum = CInt(Val(MP3_GetLenght("MyTrackA")) / 1000)
        'Track Position setzen
        ProgBar(0).Value = CInt(Val(MP3_GetPosition("MyTrackA")) / 1000)

        'Track Position holen und in Stunden: Minuten: Sekunden umwandeln
        Call Get_TimeFormat(MP3_GetPosition("MyTrackB"), True)

        'Werte aus der DHMS Struktur lesen
        strTime = DHMS.Hours & ":" & DHMS.Minutes & ":" & DHMS.Seconds

        'Track Lenght holen und umwandeln
        Call Get_TimeFormat(MP3_GetLenght("MyTrackB"), True)

        'Eingaben nach DHMS
        strTime = strTime & " - " & DHMS.Hours & ":" & DHMS.Minutes & ":" & DHMS.Seconds

        'UPDATE The Label!
        lblTime(1).Text = strTime

        'Progress Bar
        On Error Resume Next
        'Track Lenght setzen
        ProgBar(1).Maximum = CInt(Val(MP3_GetLenght("MyTrackB")) / 1000)
        'Track Position setzen
        ProgBar(1).Value = CInt(Val(MP3_GetPosition("MyTrackB")) / 1000)
    End Sub
#End Region


    'Events damit man über die Tastatur aus mit den Pfeiltasten Werte ändern kann
    Private Sub ScrVol_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles ScrVol.Scroll
        ' Arrow keys and clicks on the bar raise no ThumbTrack, but they end with EndScroll, which
        ' still carries the final value.
        Dim Index As Short = ScrVol.GetIndex(eventSender)

        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.ThumbTrack
                'Der code hier wird also nur ausgeführt, wenn Sie die Schaltfläche gedrückt halten, um sie zu verschieben
                Call ScrVol_Scroll_Renamed(Index, eventArgs.NewValue)
            Case System.Windows.Forms.ScrollEventType.EndScroll
                'Der code hier wird also nur ausgeführt, wenn Sie die Taste loslassen, um die Schaltfläche zu verschieben
                Call ScrVol_Change(Index, eventArgs.NewValue)
        End Select
    End Sub


    'Events damit man über die Tastatur aus mit den Pfeiltasten Werte ändern kann
    Private Sub ScrFade_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles ScrFade.Scroll
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.ThumbTrack
                'Der code hier wird also nur ausgeführt, wenn Sie die Schaltfläche gedrückt halten, um sie zu verschieben
                Call ScrFade_Scroll_Renamed(eventArgs.NewValue)
            Case System.Windows.Forms.ScrollEventType.EndScroll
                'Der code hier wird also nur ausgeführt, wenn Sie die Taste loslassen, um die Schaltfläche zu verschieben
                Call ScrFade_Change(eventArgs.NewValue)
        End Select
    End Sub

End Class
