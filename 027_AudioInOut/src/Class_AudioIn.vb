''' <summary>
''' Holds three Friend integer settings, 22050, 16 and 512, and declares private input start and
''' stop methods.
''' </summary>
Public Class Class_AudioIn
    Friend SAMPLES_PER_SEC As Integer = 22050
    Friend N_BUFIN As Integer = 16
    Friend IN_BUF_LEN As Integer = 512

    Private Sub StartAudioIn(ByVal _InputMode As Integer)
    End Sub

    Private Sub StopAudioIn()
        
    End Sub
End Class
