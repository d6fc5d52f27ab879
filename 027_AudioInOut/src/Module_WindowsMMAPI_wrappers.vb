' Wraps the Windows waveform-audio functions in winmm.dll. WaveNative holds the native
' declarations, the callback delegate, message and flag constants and the WaveHdr layout, and
' turns result codes into text. AudioOut drives output through it: it opens a device, prepares
' pinned headers, queues them with waveOutWrite and counts MM_WOM_DONE callbacks, then resets,
' unprepares and closes in that order. Each call returns an Int32 that is 0 on success, and
' callers pass any other value to MMSYSERR for their message boxes.
Imports System.Runtime.InteropServices

Friend Module Module_Utils
    ''' <summary>
    ''' Pins the object, reads its address through a 32-bit integer, frees the handle again and
    ''' returns that number as an IntPtr.
    ''' </summary>
    Public Function VarPtr(ByVal e As Object) As IntPtr
        Dim gch As GCHandle = GCHandle.Alloc(e, GCHandleType.Pinned)
        Dim pObj As Int32 = gch.AddrOfPinnedObject.ToInt32
        gch.Free()
        Return pObj
    End Function

    ''' <summary>
    ''' Same steps as VarPtr, but the address comes back as the Int32 itself.
    ''' </summary>
    Public Function VarPtr_Int(ByVal e As Object) As Int32
        Dim gch As GCHandle = GCHandle.Alloc(e, GCHandleType.Pinned)
        Dim pObj As Int32 = gch.AddrOfPinnedObject.ToInt32
        gch.Free()
        Return pObj
    End Function
End Module
Friend Class WaveNative
    ''' <summary>
    ''' Shape of the function the driver calls when waveOutOpen or waveInOpen gets
    ''' CALLBACK_FUNCTION, with uMsg holding one of the MM_WOM_ or MM_WIM_ codes. The delegate is
    ''' marshaled to a function pointer, so it must stay referenced while the device is open, as
    ''' AudioOut does with a module field.
    ''' </summary>
    Public Delegate Sub WaveDelegate(ByVal hdrvr As IntPtr, ByVal uMsg As Int32, ByVal dwUser As Int32, _
        ByRef wavhdr As WaveNative.WaveHdr, ByVal dwParam2 As Int32)

    Public Const MMSYSERR_NOERROR As Int32 = 0  'No error
    ''' <summary>
    ''' Output callback messages; done means the driver has finished with a queued buffer, and
    ''' AudioOut lowers its in-flight count on that message only.
    ''' </summary>
    Public Const MM_WOM_OPEN As Int32 = &H3BB   'Waveform output
    Public Const MM_WOM_CLOSE As Int32 = &H3BC  'Waveform output
    Public Const MM_WOM_DONE As Int32 = &H3BD
    Public Const MM_WIM_OPEN As Int32 = &H3BE
    Public Const MM_WIM_CLOSE As Int32 = &H3BF
    Public Const MM_WIM_DATA As Int32 = &H3C0
    ''' <summary>
    ''' Tells waveOutOpen that dwCallback is a function to call.
    ''' </summary>
    Public Const CALLBACK_FUNCTION As Int32 = &H30000
    Public Const TIME_MS As Int32 = &H1
    Public Const TIME_SAMPLES As Int32 = &H2
    Public Const TIME_BYTES As Int32 = &H4

    ''' <summary>
    ''' Sequential layout keeps the fields in declaration order to match the native header. AudioOut
    ''' points lpData at its pinned Int16 array and sets dwBufferLength to samples times 2, so 512
    ''' samples give 1024 bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Structure WaveHdr
        Dim lpData As IntPtr   'pointer to locked data buffer
        Dim dwBufferLength As Int32 'length of data buffer
        Dim dwBytesRecorded As Int32  'us ed for input only
        Dim dwUser As IntPtr   'used for client use only
        Dim dwFlags As Int32   'Information about the data buffer.
        Dim dwLoops As Int32   'loop control counter
        Dim lpNext As IntPtr   'reserved for driver
        Dim reserved As Int32  'reserved for driver
    End Structure

    Declare Function waveOutGetNumDevs Lib "winmm.dll" () As Int32

    ''' <summary>
    ''' These output header calls take a raw address, so callers pass the pinned header and
    ''' Marshal.SizeOf of WaveHdr. A header is prepared before waveOutWrite, and AudioOut unprepares
    ''' it only once its in-flight count has fallen to zero after waveOutReset.
    ''' </summary>
    Declare Function waveOutPrepareHeader Lib "winmm.dll" (ByVal hWaveOut As IntPtr, ByVal lpWaveOutHdr As IntPtr, ByVal uSize As Int32) As Int32

    Declare Function waveOutUnprepareHeader Lib "winmm.dll" (ByVal hWaveOut As IntPtr, ByVal lpWaveOutHdr As IntPtr, ByVal uSize As Int32) As Int32

    '*************************************************'
    'PER IL CALLBACK FUCTION EVENTS Wave Header e ptr*'
    '*************************************************'
    Declare Function waveOutWrite Lib "winmm.dll" (ByVal hWaveOut As IntPtr, ByVal lpWaveOutHdr As IntPtr, ByVal uSize As Int32) As Int32
    Declare Function waveOutOpen Lib "winmm.dll" (ByRef hWaveOut As IntPtr, ByVal uDeviceID As Int32, _
        ByRef lpFormat As WaveFormat, ByVal dwCallback As WaveNative.WaveDelegate, _
        ByVal dwInstance As Int32, ByVal dwFlags As Int32) As Int32
    ' Resets playback, All buffers currently in the queue are marked as being done.
    Declare Function waveOutReset Lib "winmm.dll" (ByVal hWaveOut As IntPtr) As Int32       'VA IN loop alla reversedata??
    ''' <summary>
    ''' AudioOut calls this after unpreparing every header, because closing with buffers still
    ''' queued fails.
    ''' </summary>
    Declare Function waveOutClose Lib "winmm.dll" (ByVal hWaveOut As IntPtr) As Int32       'per lo shutdown?

    ' , QUESTE CONTROL FUNCTIION NON SONO PULITE (CLICK SECCO)
    Declare Function waveOutPause Lib "winmm.dll" (ByVal hWaveOut As IntPtr) As Int32       'scricchiolio secco!!!
    Declare Function waveOutRestart Lib "winmm.dll" (ByVal hWaveOut As IntPtr) As Int32      'scricchiolio secco!!!

    '********************************************************************************************************'
    '*************************************AUDIO IN Wave functions & Declarative**********************************'
    '********************************************************************************************************'
    Declare Function waveInGetNumDevs Lib "winmm.dll" () As Int32
    ''' <summary>
    ''' The input calls take the header ByRef instead of as an address.
    ''' </summary>
    Declare Function waveInAddBuffer Lib "winmm.dll" (ByVal hwi As IntPtr, ByRef pwh As WaveHdr, ByVal cbwh As Int32) As Int32
    Declare Function waveInClose Lib "winmm.dll" (ByVal hwi As IntPtr) As Int32
    Declare Function waveInOpen Lib "winmm.dll" (ByRef phwi As IntPtr, ByVal uDeviceID As Int32, _
        ByRef lpFormat As WaveFormat, ByVal dwCallback As WaveNative.WaveDelegate, ByVal dwInstance As Int32, _
        ByVal dwFlags As Int32) As Int32
    Declare Function waveInPrepareHeader Lib "winmm.dll" (ByVal hWaveIn As IntPtr, ByRef lpWaveInHdr As WaveHdr, ByVal uSize As Int32) As Int32
    Declare Function waveInUnprepareHeader Lib "winmm.dll" (ByVal hWaveIn As IntPtr, ByRef lpWaveInHdr As WaveHdr, ByVal uSize As Int32) As Int32
    Declare Function waveInReset Lib "winmm.dll" (ByVal hwi As IntPtr) As Int32
    Declare Function waveInStart Lib "winmm.dll" (ByVal hwi As IntPtr) As Int32
    Declare Function waveInStop Lib "winmm.dll" (ByVal hwi As IntPtr) As Int32

    ''' <summary>
    ''' Turns a result code into its symbolic name, sometimes with an explanation: 0 to 20 are
    ''' general codes, and 32 to 35 are wave codes. Any other value, such as 40, gives "MMSYSERR
    ''' UNDEFINED - ERROR NUMBER = 40".
    ''' </summary>
    Public Shared Function MMSYSERR(ByVal n As Integer) As String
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

End Class
