''' <summary>
''' Form whose buttons start and stop the sine player, and whose third button shows the number of
''' queued output buffers out of eight.
''' </summary>
Public Class Audio_InOut

    Private Sub bnt_Pray_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bnt_Pray.Click
        PlayerStart()
    End Sub

    Private Sub bnt_Stop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bnt_Stop.Click
        PlayerStop()
    End Sub

    Private Sub bnt_GetNumBuffers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnt_GetNumBuffers.Click
        bnt_GetNumBuffers.Text = PlayerGetNumBuffers()
    End Sub
End Class
