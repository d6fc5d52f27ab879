''' <summary>
''' Opens the joystick when the form loads, then polls it every 20 ms. Each tick shows a text dump
''' of the state and four axis positions on track bars, or skips both when no fresh state could be
''' read. The two buttons open the device control panel and call the vibrate routine.
''' </summary>
Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        JoyOpen()
        Timer1.Interval = 20
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If JoyReadState() = False Then Exit Sub
        TextBox1.Text = ReadJoystickString()
        ShowBars(TrackBar1, TrackBar2, TrackBar3, TrackBar4)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        JoyControlPanel()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        JoyVibrate()
    End Sub

End Class
