''' <summary>
''' Describes a PCM audio format in the layout waveOutOpen reads, and derives the byte fields from
''' rate, bits and channels.
''' </summary>
Public Enum WaveFormats As Int32
    Pcm = 1
    Float = 3
End Enum

Public Structure WaveFormat
    Dim wFormatTag As Int16
    Dim nChannels As Int16
    Dim nSamplesPerSec As Int32
    Dim nAvgBytesPerSec As Int32
    Dim nBlockAlign As Int16
    Dim wBitsPerSample As Int16
    Dim cbSize As Int16

    Public Sub New(ByVal rate As Int32, ByVal bits As Int32, ByVal channels As Int32)
        wFormatTag = WaveFormats.Pcm
        Me.nChannels = channels
        Me.nSamplesPerSec = rate
        Me.wBitsPerSample = bits
        cbSize = 0
        ' For 16-bit stereo at 22050, block align is 2*2=4 and bytes per second 88200.
        nBlockAlign = channels * (bits \ 8)
        nAvgBytesPerSec = nSamplesPerSec * nBlockAlign
    End Sub
End Structure
