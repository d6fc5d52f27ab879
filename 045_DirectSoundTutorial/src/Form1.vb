' A form that plays one chosen sound file through DirectSound. Loading the form creates the
' device, and choosing a file swaps in a new secondary buffer. The play, stop and pause handlers
' act only once a buffer exists. A flag kept in step with the loop checkbox decides whether Play
' loops or plays once.
Imports Microsoft.DirectX.DirectSound

Public Class Form1

    Private _dev As Device
    Private _buffer As SecondaryBuffer
    Private _loop As Boolean = False

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _dev = New Device
        ' The device is bound to this form's window handle at Priority level before any buffer is
        ' made from it.
        _dev.SetCooperativeLevel(Me.Handle, CooperativeLevel.Priority)
        ofd.InitialDirectory = Application.StartupPath
    End Sub

    Private Sub btnSelFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelFile.Click
        If ofd.ShowDialog = DialogResult.OK Then
            ' The old buffer is stopped and freed first, so only one buffer is ever held.
            If Not _buffer Is Nothing Then
                _buffer.Stop()
                _buffer.Dispose()
                _buffer = Nothing
            End If
            _buffer = New SecondaryBuffer(ofd.FileName, _dev)
            txtFileSelected.Text = ofd.FileName
        End If
    End Sub

    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        If Not _buffer Is Nothing Then
            ' The loop flag is read at each Play call, so ticking the box takes effect on the next
            ' Play.
            _buffer.Play(0, IIf(_loop, BufferPlayFlags.Looping, BufferPlayFlags.Default))
        End If
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        If Not _buffer Is Nothing Then
            _buffer.Stop()
            ' Rewinding to zero makes the next Play start from the beginning.
            _buffer.SetCurrentPosition(0)
        End If
    End Sub

    Private Sub btnRewind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPause.Click
        If Not _buffer Is Nothing Then
            ' Stopping without resetting the position lets the next Play resume where it halted.
            _buffer.Stop()
        End If
    End Sub

    Private Sub chkLoop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLoop.CheckedChanged
        _loop = chkLoop.Checked
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

End Class
