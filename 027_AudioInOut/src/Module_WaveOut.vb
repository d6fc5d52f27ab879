' Declares the winmm waveOut playback API for managed code: device and format constants, the
' P/Invoke entry points, the callback delegate and the two native structures they exchange. The
' usual sequence is waveOutOpen with a WAVEFORMATEX and a callback, then waveOutPrepareHeader and
' waveOutWrite for each WAVEHDR buffer. When the callback receives WOM_DONE for a buffer, the
' buffer is unprepared, and waveOutClose ends the sequence.
Imports System.Runtime.InteropServices

Friend Module Module_WaveOut

    ''' <summary>
    ''' As an Integer this is -1, which asks waveOutOpen to choose any device that can play the
    ''' given format.
    ''' </summary>
    Friend Const WAVE_MAPPER As Integer = &HFFFFFFFF
    Friend Const WAVE_FORMAT_PCM As Integer = &H1
    Friend Const WAVE_ALLOWSYNC As Integer = &H2
    ''' <summary>
    ''' Tells waveOutOpen that dwCallback is a function pointer, so the WaveDelegate instance must
    ''' stay referenced until the device is closed, or the collector may free it while winmm still
    ''' calls it.
    ''' </summary>
    Friend Const CALLBACK_FUNCTION As Integer = &H30000

    Friend Const WOM_OPEN As Integer = &H3BB
    Friend Const WOM_CLOSE As Integer = &H3BC
    ''' <summary>
    ''' Arrives in uMsg when a written buffer has finished playing and the driver has returned it.
    ''' </summary>
    Friend Const WOM_DONE As Integer = &H3BD

    Friend Const MMSYSERR_NOERROR As Integer = 0

    ''' <summary>
    ''' Every call here returns an MMSYSERR code, and MMSYSERR_NOERROR means success.
    ''' </summary>
    <DllImport("winmm.dll", _
    EntryPoint:="waveOutOpen", _
    exactSpelling:=True, _
    SetLastError:=True)> _
    Friend Function waveOutOpen(ByRef lphWaveOut As Integer, _
                                       ByVal uDeviceID As Integer, _
                                       ByRef lpFormat As WAVEFORMATEX, _
                                       ByVal dwCallback As WaveDelegate, _
                                       ByVal dwInstance As Integer, _
                                       ByVal dwFlags As Integer) As Integer
    End Function

    <DllImport("winmm.dll", _
    EntryPoint:="waveOutClose", _
    exactSpelling:=True, _
    SetLastError:=True)> _
    Friend Function waveOutClose(ByVal hWaveOut As Integer) As Integer
    End Function

    ''' <summary>
    ''' uSize expects the byte size of WAVEHDR, and the buffer that lpData points to must stay fixed
    ''' in memory until it is unprepared.
    ''' </summary>
    <DllImport("winmm.dll", _
    EntryPoint:="waveOutPrepareHeader", _
    exactSpelling:=True, _
    SetLastError:=True)> _
    Friend Function waveOutPrepareHeader(ByVal hWaveOut As Integer, _
                                                ByRef lpWaveOutHdr As WAVEHDR, _
                                                ByVal uSize As Integer) As Integer
    End Function

    <DllImport("winmm.dll", _
    EntryPoint:="waveOutUnprepareHeader", _
    exactSpelling:=True, _
    SetLastError:=True)> _
    Friend Function waveOutUnprepareHeader(ByVal hWaveOut As Integer, _
                                                  ByRef lpWaveOutHdr As WAVEHDR, _
                                                  ByVal uSize As Integer) As Integer
    End Function

    <DllImport("winmm.dll", _
    EntryPoint:="waveOutWrite", _
    exactSpelling:=True, _
    SetLastError:=True)> _
    Friend Function waveOutWrite(ByVal hWaveOut As Integer, _
                                        ByRef lpWaveOutHdr As WAVEHDR, _
                                        ByVal uSize As Integer) As Integer
    End Function

#Region " mam"

    ''' <summary>
    ''' Stops playback, returns all pending buffers marked done and resets the position to zero.
    ''' </summary>
    <DllImport("winmm.dll", _
    EntryPoint:="waveOutReset", _
    exactSpelling:=True, _
    SetLastError:=True)>
    Friend Function waveOutReset(ByVal handle As Integer) As Integer
    End Function

    <DllImport("winmm.dll", _
    EntryPoint:="waveOutPause", _
    exactSpelling:=True, _
    SetLastError:=True)>
    Friend Function waveOutPause(ByVal handle As Integer) As Integer
    End Function


    <DllImport("winmm.dll", _
    EntryPoint:="waveOutRestart", _
    exactSpelling:=True, _
    SetLastError:=True)>
    Friend Function waveOutRestart(ByVal handle As Integer) As Integer
    End Function

    <DllImport("winmm.dll", _
    EntryPoint:="waveOutGetVolume", _
    exactSpelling:=True, _
    SetLastError:=True)> _
    Friend Function waveOutGetVolume(ByVal handle As Integer, ByRef volume As Integer) As Integer
    End Function

    ''' <summary>
    ''' The low word sets the left channel and the high word the right, each 0 to &amp;HFFFF, so
    ''' &amp;H8000FFFF gives full left and about half right.
    ''' </summary>
    <DllImport("winmm.dll", _
    EntryPoint:="waveOutSetVolume", _
    exactSpelling:=True, _
    SetLastError:=True)> _
    Friend Function waveOutSetVolume(ByVal handle As Integer, ByVal volume As Integer) As Integer
    End Function

#End Region

    Friend Delegate Sub WaveDelegate(ByVal hwo As IntPtr, _
                                            ByVal uMsg As Integer, _
                                            ByVal dwInstance As Integer, _
                                            ByRef wavhdr As WAVEHDR, _
                                            ByVal dwParam2 As Integer)

    ''' <summary>
    ''' For PCM, nBlockAlign is nChannels times wBitsPerSample divided by 8, and nAvgBytesPerSec is
    ''' nSamplesPerSec times nBlockAlign. For example, 44100 Hz stereo 16-bit gives 4 and 176400.
    ''' </summary>
    Friend Structure WAVEFORMATEX
        Public wFormatTag As Short
        Public nChannels As Short
        Public nSamplesPerSec As Integer
        Public nAvgBytesPerSec As Integer
        Public nBlockAlign As Short
        Public wBitsPerSample As Short
        Public cbSize As Short
    End Structure

    Friend Structure WAVEHDR
        Public lpData As Integer
        Public dwBufferLength As Integer
        Public dwBytesRecorded As Integer
        Public dwUser As Integer
        ''' <summary>
        ''' Filled in by the driver as the buffer moves through preparation, queueing and
        ''' completion.
        ''' </summary>
        Public dwFlags As Integer
        Public dwLoops As Integer
        Public lpNext As Integer
        Public Reserved As Integer
    End Structure

End Module
