''' <summary>
''' Generates a steady sine tone for the audio output module. PlayerStart builds a one-second wave
''' table, then opens device 0 at 44100 Hz, 16-bit mono, with eight 1024-sample buffers, passing
''' FillBuffer as the routine that refills each buffer. FillBuffer walks the table with a
''' fixed-point phase that is kept between calls, so the wave runs on without a break from one
''' buffer to the next.
''' </summary>
Module Player

#Region "deklarace"

    Private freq As Single = 100
    Private OutLevel As Double = -20  'in db

    Private SamplesPerSec As Integer = 44100
    Private WTAB_LEN As Integer = SamplesPerSec
    Private WaveTable(WTAB_LEN - 1) As Short
    Private oldfreq As Single
    Private phase As Integer
    Private kdb As Double = 8.685889638

#End Region

#Region "Sine"

    Private Sub FillWaveTable()

        oldfreq = freq

        'init phase
        phase = 0

        'wave table ( a sinus kernel )
        Dim amplitude As Integer = Math.Exp(OutLevel / kdb) * 32767
        Dim radian As Double = 2.0F * Math.PI / WaveTable.Count
        For i As Integer = 0 To WaveTable.Count - 1 ' calculate the sine (one wave)
            WaveTable(i) = Math.Sin(i * radian) * amplitude
        Next
    End Sub

    Private Sub FillBuffer(ByRef data() As Short)

        ' Phase is a table index with 14 fraction bits. Because the table holds one entry per
        ' sample of one second, 100 Hz advances 100 entries per sample, which gives one cycle
        ' every 441 samples.
        Dim addindex As Integer = oldfreq * 16384  ' 2^14 / sec
        Dim addindexStep As Integer = CInt(freq - oldfreq) * 16384 \ data.Count

        oldfreq = freq

        ' 44100 << 14 = 722534400, which still fits in an Integer.
        Dim phaseMax As Integer = WTAB_LEN << 14   '2 ^ 14

        For i As Integer = 0 To data.Count - 1
            data(i) = WaveTable(phase >> 14)
            phase += addindex
            addindex += addindexStep

            If phase >= phaseMax Then
                phase = phase - phaseMax
            End If

        Next

    End Sub

#End Region

#Region "public"

    Friend Sub PlayerStart()
        PlayerStop()

        FillWaveTable()

        Global.Audio_InOut.AudioOut.AudioOut.OutputOn(0, 44100, 16, 1, 1024, 8, AddressOf FillBuffer)
    End Sub

    Friend Sub PlayerStop()
        Global.Audio_InOut.AudioOut.AudioOut.OutputOff()
    End Sub

    Friend Function PlayerGetNumBuffers() As String
        Return Global.Audio_InOut.AudioOut.AudioOut.ActiveBuffersCount.ToString & " / 8"
    End Function

#End Region
End Module
