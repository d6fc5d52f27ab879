''' <summary>
''' Drives an embedded media player from menu handlers. Opening shows a file dialog rooted at c:\,
''' returns early unless OK is chosen, then loads the chosen file into player.URL, starts playback
''' and switches to full screen; any exception in those steps is reported in a single error box.
''' Play, stop and pause pass straight to player.Ctlcontrols and act on whatever URL the player
''' currently holds. Volume up and down change player.settings.volume by 10 per click, and mute
''' swaps the volume between 20 and the value read from player.settings.mute. Exit ends the whole
''' application.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles open.Click
        Try
            opd.InitialDirectory = "c:\"
            If opd.ShowDialog() <> DialogResult.OK Then Return
            player.URL = opd.FileName
            player.Ctlcontrols.play()
            player.fullScreen = True
        Catch ex As Exception
            MessageBox.Show("Some error occur so can't play media", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mexit.Click
        Application.Exit()
    End Sub

    Private Sub play_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles play.Click
        player.Ctlcontrols.play()
    End Sub

    Private Sub mstop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mstop.Click
        player.Ctlcontrols.stop()
    End Sub

    Private Sub mpause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mpause.Click
        player.Ctlcontrols.pause()
    End Sub

    Private Sub mup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mup.Click
        player.settings.volume = player.settings.volume + 10
    End Sub

    Private Sub mdown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mdown.Click
        player.settings.volume = player.settings.volume - 10
    End Sub

    Private Sub mmute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmute.Click
        If player.settings.volume = player.settings.mute Then
            player.settings.volume = 20
        Else
            player.settings.volume = player.settings.mute
        End If
    End Sub
End Class
