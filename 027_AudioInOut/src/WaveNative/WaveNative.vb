Namespace WaveNative
''' <summary>
''' P/Invoke declarations for winmm waveform audio, plus helpers that report its error codes.
''' </summary>
Friend Module WaveNative

#Region "public definice"

    ''' <summary>
    ''' Every waveOut/waveIn function returns this on success. Any other value is decoded by
    ''' MMSYSERR.
    ''' </summary>
    Public Const MMSYSERR_NOERROR As Integer = 0
    Public Const MM_WOM_OPEN As Integer = &H3BB
    Public Const MM_WOM_CLOSE As Integer = &H3BC
    ''' <summary>
    ''' Sent to the output callback when the device has finished a buffer and returns its header.
    ''' </summary>
    Public Const MM_WOM_DONE As Integer = &H3BD

    Public Const MM_WIM_OPEN As Integer = &H3BE ' waveform input 
    Public Const MM_WIM_CLOSE As Integer = &H3BF
    Public Const MM_WIM_DATA As Integer = &H3C0

    ''' <summary>
    ''' waveOutOpen flag meaning dwCallback is a function pointer.
    ''' </summary>
    Public Const CALLBACK_FUNCTION As Integer = &H30000

    ''' <summary>
    ''' These select the unit of a position query.
    ''' </summary>
    Public Const TIME_MS As Integer = &H1          'time in milliseconds 
    Public Const TIME_SAMPLES As Integer = &H2     'number of wave samples 
    Public Const TIME_BYTES As Integer = &H4       '  current byte offset 

    Public Const WAVE_FORMAT_PCM As Integer = 1

#End Region

#Region "public struktury"

    'WAVEFORMATEX structure and little helper to init the polulated method
    Public Structure WAVEFORMATEX
        ''' <summary>
        ''' Field order and widths must match the native WAVEFORMATEX, since the structure is passed
        ''' by reference to waveOutOpen.
        ''' </summary>
        Dim wFormatTag As Short
        Dim nChannels As Short
        Dim nSamplesPerSec As Integer
        Dim nAvgBytesPerSec As Integer
        Dim nBlockAlign As Short
        Dim wBitsPerSample As Short
        Dim cbSize As Short

        ''' <summary>
        ''' For 44100 Hz, 16-bit mono: nBlockAlign = 1 * 2 = 2 bytes and nAvgBytesPerSec = 88200.
        ''' cbSize 0 means no extra format bytes follow.
        ''' </summary>
        Public Sub New(ByVal rate As Integer, ByVal bits As Integer, ByVal channels As Integer)
            Me.wFormatTag = &H1                                     ' PCM format 
            Me.nChannels = channels                                 ' mono or stereo 
            Me.nSamplesPerSec = rate                                ' sample rate 
            Me.nBlockAlign = channels * (bits \ 8)                  ' generaly Block Align and Average Bytes Per Sec is 
            Me.nAvgBytesPerSec = Me.nSamplesPerSec * Me.nBlockAlign ' calculated like this
            Me.wBitsPerSample = bits
            Me.cbSize = 0
        End Sub

    End Structure

    'WaveHdr header for out/in event
    Public Structure WAVEHDR
        ''' <summary>
        ''' Layout must match the native WAVEHDR, because Marshal.SizeOf of this structure is passed
        ''' as uSize.
        ''' </summary>
        Dim lpData As IntPtr                ' Pointer to locked data buffer.
        Dim dwBufferLength As Integer       'Length of data buffer.
        Dim dwBytesRecorded As Integer      'Used for input only.
        Dim dwUser As Integer               ' For client's use.
        Dim dwFlags As Integer              'One or more of the following flags.
        Dim dwLoops As Integer              'Number of times to begin playback.
        Dim lpNext As IntPtr                'Reserved; must be zero.
        Dim reserved As Integer             'Reserved; must be zero.
    End Structure

#End Region

#Region "winmm.dll"

    ' CALLBACK_FUNCTION SUPPORT 
    Public Delegate Sub WaveDelegate(ByVal hdrvr As IntPtr, ByVal uMsg As Integer, ByVal dwUser As Integer, ByRef wavhdr As WAVEHDR, ByVal dwParam2 As Integer)

#Region "Wave OUTPUT"

    'get the number of Output devices
    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveOutGetNumDevs() As Integer
    End Function

    ''' <summary>
    ''' A header must be prepared before waveOutWrite and unprepared before its memory is released.
    ''' Unprepare fails with WAVERR_STILLPLAYING while the device still holds the buffer. The driver
    ''' keeps the header's address, so lpWaveOutHdr points at a pinned header.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveOutPrepareHeader( _
       ByVal hWaveOut As IntPtr, _
       ByVal lpWaveOutHdr As IntPtr, _
       ByVal uSize As Integer _
       ) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveOutUnprepareHeader( _
          ByVal hWaveOut As IntPtr, _
          ByVal lpWaveOutHdr As IntPtr, _
         ByVal uSize As Integer) As Integer
    End Function

    ''' <summary>
    ''' Queues the buffer and returns at once; the device later reports completion with MM_WOM_DONE.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveOutWrite( _
        ByVal hWaveOut As IntPtr, _
        ByVal lpWaveOutHdr As IntPtr, _
        ByVal uSize As Integer _
      ) As Integer
    End Function

    ''' <summary>
    ''' hWaveOut receives the device handle only when the result is MMSYSERR_NOERROR.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveOutOpen( _
            ByRef hWaveOut As IntPtr, _
            ByVal uDeviceID As Integer, _
            ByRef lpFormat As WAVEFORMATEX, _
            ByVal dwCallback As WaveDelegate, _
            ByVal dwInstance As Integer, _
            ByVal dwFlags As Integer _
        ) As Integer
    End Function

    ''' <summary>
    ''' Stops playback and marks all pending buffers as done, returning them through the callback.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveOutReset( _
       ByVal hWaveOut As IntPtr _
           ) As Integer
    End Function

    ''' <summary>
    ''' Fails with WAVERR_STILLPLAYING while buffers are still queued.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveOutClose( _
       ByVal hWaveOut As IntPtr _
           ) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveOutPause( _
        ByVal hWaveOut As IntPtr _
            ) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveOutRestart( _
        ByVal hWaveOut As IntPtr _
        ) As Integer
    End Function
    ''' <summary>
    ''' lpInfo holds an MMTIME of 12 bytes: the time format in element 0 and the position from
    ''' element 1.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveOutGetPosition( _
        ByVal hWaveOut As IntPtr, _
        ByVal lpInfo() As Integer, _
        ByVal uSize As Integer _
    ) As Integer
    End Function
#End Region

#Region "Wave INPUT"

    ' get the number of input devices on this system
    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveInGetNumDevs() As Integer
    End Function

    ' post a recording buffer of size cbwh to a wave input device associated
    ' with the handle hwi ( handle waveIn ) using the information and the
    ' WaveHdr pwh which was allocated via waveInPrepareHeader 
    ' in order to prevent the memory manager from dealing with this object
    ' it was probably "alocHglobaled" ( so it won't be fiddled (GC) with by the managed code
    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveInAddBuffer(ByVal hwi As IntPtr, ByRef pwh As WAVEHDR, ByVal cbwh As Integer) As Integer

    End Function

    ' clean up
    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveInClose(ByVal hwi As IntPtr) As Integer

    End Function

    ' call this to open an instance of wave input
    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveInOpen(ByRef phwi As IntPtr, ByVal uDeviceID As Integer, ByRef lpFormat As WAVEFORMATEX, ByVal dwCallback As WaveDelegate, ByVal dwInstance As Integer, ByVal dwFlags As Integer) As Integer
    End Function

    ' prepare a buffer for recording
    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveInPrepareHeader(ByVal hWaveIn As IntPtr, ByRef lpWaveInHdr As WAVEHDR, ByVal uSize As Integer) As Integer
    End Function

    ' release the memory allocated via waveInPrepareHeader so as the buffer can be reused
    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveInUnprepareHeader(ByVal hWaveIn As IntPtr, ByRef lpWaveInHdr As WAVEHDR, ByVal uSize As Integer) As Integer

    End Function

    ' stop recording
    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveInReset(ByVal hwi As IntPtr) As Integer
    End Function

    'begin recoding 
    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveInStart(ByVal hwi As IntPtr) As Integer
    End Function

    'stop recording ( if there are any buffers in the queue they should return with the data recorded
    <System.Runtime.InteropServices.DllImport("winmm.dll")> _
    Public Function waveInStop(ByVal hwi As IntPtr) As Integer
    End Function

#End Region

#End Region

#Region "hernia"

    ''' <summary>
    ''' Maps a winmm return code to its symbolic name. Codes 32 to 35 are the WAVERR_ range, and
    ''' unknown codes show their number.
    ''' </summary>
    Public Function MMSYSERR(ByVal n As Integer) As String
        Select Case n
            Case 0
                Return "MMSYSERR_NOERROR"
            Case 1
                Return "MMSYSERR_UNDEFINED_ERROR"
            Case 2
                Return "MMSYSERR_BADDEVICEID - Specified device identifier is out of range."
            Case 3
                Return "MMSYSERR_NOTENABLED"
            Case 4
                Return "MMSYSERR_ALLOCATED - Specified resource is already allocated."
            Case 5
                Return "MMSYSERR_INVALHANDLE - Specified device handle is invalid."
            Case 6
                Return "MMSYSERR_NODRIVER - No device driver is present."
            Case 7
                Return "MMSYSERR_NOMEM - Unable to allocate or lock memory."
            Case 8
                Return "MMSYSERR_NOTSUPPORTED"
            Case 9
                Return "MMSYSERR_BADERRNUM"
            Case 10
                Return "MMSYSERR_INVALFLAG"
            Case 11
                Return "MMSYSERR_INVALPARAM"
            Case 12
                Return "MMSYSERR_HANDLEBUSY"
            Case 13
                Return "MMSYSERR_INVALIDALIAS"
            Case 14
                Return "MMSYSERR_BADDB"
            Case 15
                Return "MMSYSERR_KEYNOTFOUND"
            Case 16
                Return "MMSYSERR_READERROR"
            Case 17
                Return "MMSYSERR_WRITEERROR"
            Case 18
                Return "MMSYSERR_DELETEERROR"
            Case 19
                Return "MMSYSERR_VALNOTFOUND"
            Case 20
                Return "MMSYSERR_NODRIVERCB"
            Case 32
                Return "WAVERR_BADFORMAT - Attempted to open with an unsupported waveform-audio format."
            Case 33
                Return "WAVERR_STILLPLAYING - The data block pointed to by the pwh parameter is still in the queue."
            Case 34
                Return "WAVERR_UNPREPARED - The data block pointed to by the pwh parameter hasn't been prepared."
            Case 35
                Return "WAVERR_SYNC - The device is synchronous but waveOutOpen was called without using the WAVE_ALLOWSYNC flag."
            Case Else
                Return "MMSYSERR UNDEFINED - ERROR NUMBER = " & n.ToString
        End Select
    End Function

    ''' <summary>
    ''' Silent on MMSYSERR_NOERROR, so callers may call it after every result. Otherwise it blocks
    ''' the calling thread until the message box is closed.
    ''' </summary>
    Public Sub DecodeError(ByVal FunctionName As String, ByVal errnum As Integer)
        If errnum = MMSYSERR_NOERROR Then Exit Sub

        MsgBox(FunctionName & " - " & MMSYSERR(errnum))
    End Sub

#End Region

End Module
End Namespace
