Namespace AudioOut
''' <summary>
''' Streams 16-bit PCM through a ring of prepared wave buffers. A multimedia timer refills every
''' buffer the device has handed back.
''' </summary>
Public Module AudioOut

#Region "definice WinApi"

#Region "WaveOut Functions"

    ''' <summary>
    ''' Signature that timeSetEvent calls on every period. It runs on the timer's own thread, not
    ''' the UI thread.
    ''' </summary>
    Private Delegate Sub Timer_Delegate(ByVal uID As Integer, ByVal uMsg As Integer, ByVal dwUser As Integer, ByVal dw1 As Integer, ByVal dw2 As Integer)

    Private Declare Function timeKillEvent Lib "winmm.dll" ( _
        ByVal uID As Integer) _
    As Integer

    Private Declare Function timeSetEvent Lib "winmm.dll" ( _
        ByVal uDelay As Integer, _
        ByVal uResolution As Integer, _
        ByVal lpFunction As Timer_Delegate, _
        ByVal dwUser As Integer, _
        ByVal uFlags As Integer) _
    As Integer


    ''' <summary>
    ''' One output slot: the header, whose pinned copy is given to waveOut, the sample array that
    ''' lpData points to, and the pin handles that must stay allocated until the header is
    ''' unprepared.
    ''' </summary>
    Private Structure Buffer
        Dim Header As Global.Audio_InOut.WaveNative.WaveNative.WAVEHDR
        Dim Data() As Short
        Dim gcHandleHeader As System.Runtime.InteropServices.GCHandle
        Dim gcHandleData As System.Runtime.InteropServices.GCHandle
    End Structure

    Private m_Buffers() As Buffer

    Private m_OutputActive As Boolean
    Private m_hWaveOut As IntPtr
    Private m_Result As Integer

    Private hMMTimer As Integer
    Private Const CALLBACK_PERIODIC As Integer = 1

    Private m_OutBuffersCount As Integer    'pocet bufferu
    Private m_OutBuffersActive As Integer   'pocet bufferu obsazenych
    Private m_ActualBuffer As Integer       'pracovni promenna - index aktualniho bufferu
    Private m_BufferSize As Integer         'delka bufferu ve vzorcich


#End Region

#End Region

#Region "definice"

    ''' <summary>
    ''' Kept in a module field so the delegate passed to waveOutOpen stays referenced while the
    ''' driver can still call it. If the GC collected it, the driver would call a dead pointer.
    ''' </summary>
    Private m_BufferProc As Global.Audio_InOut.WaveNative.WaveNative.WaveDelegate = AddressOf WaveCallBack  'Create this Delegate ( a Function address ) before calling waveOutOpen()

    ''' <summary>
    ''' Kept in a field for the same reason: timeSetEvent keeps calling it after Timer_Start
    ''' returns.
    ''' </summary>
    Private TimerElapsedDelegate As Timer_Delegate

    Private m_FillProc As BufferFillEventHandler

    ''' <summary>
    ''' Called once per buffer and must fill every element; the array length is the buffer size in
    ''' samples.
    ''' </summary>
    Friend Delegate Sub BufferFillEventHandler(ByRef data() As Short)

#End Region

#Region "Timer"

    Private Sub Timer_Elapsed(ByVal uID As Integer, ByVal uMsg As Integer, ByVal dwUser As Integer, ByVal dw1 As Integer, ByVal dw2 As Integer)
        FillBuffers()
    End Sub

    ''' <summary>
    ''' Any running timer is killed first, so only one periodic timer exists. Resolution 0 asks for
    ''' the finest accuracy.
    ''' </summary>
    Private Sub Timer_Start(ByVal millisec As Integer)
        Timer_Stop()

        If hMMTimer = 0 Then
            TimerElapsedDelegate = AddressOf Timer_Elapsed
            hMMTimer = timeSetEvent(millisec, 0, TimerElapsedDelegate, Nothing, CALLBACK_PERIODIC)
        End If
    End Sub

    Private Sub Timer_Stop()
        If hMMTimer <> Nothing Then
            timeKillEvent(hMMTimer)
            hMMTimer = Nothing
        End If
    End Sub

#End Region

#Region "public, friend"

    'pocet obsazenych bufferu. Vyuziti je hlavne pro testovaci ucely.
    'pokud je flag obsazeni zruseny, nedojde jiz k zmene hodnoty v
    'm_OutBuffersActive, takze je vse beze zmeny - min. tato moznost.
    Friend ReadOnly Property ActiveBuffersCount() As Integer
        Get
            Return m_OutBuffersActive
        End Get
    End Property

    ''' <summary>
    ''' Returns False without opening a device when fillProc is missing, bits is not 16, or
    ''' waveOutOpen fails. OutputOff runs first, so a second call replaces the running output.
    ''' A buffer that cannot be prepared closes the device again and returns False.
    ''' </summary>
    Friend Function OutputOn(ByVal device As Integer, ByVal rate As Integer, ByVal bits As Integer, ByVal channels As Integer, ByVal bufferSize As Integer, ByVal bufferCount As Integer, ByVal fillProc As BufferFillEventHandler) As Boolean

        OutputOff()

        If fillProc Is Nothing Then
            MsgBox("Function OutputOn - You must provide a fillProc.")
            Return False
        End If
        If bits <> 16 Then
            MsgBox("Function OutputOn - Only 16 bit samping is implemented.")
            Return False
        End If

        m_FillProc = fillProc
        m_BufferSize = bufferSize
        m_OutBuffersCount = bufferCount

        Dim wFormat As New Global.Audio_InOut.WaveNative.WaveNative.WAVEFORMATEX(rate, bits, channels)

        ' CALLBACK_FUNCTION makes the driver send MM_WOM_* messages to m_BufferProc.
        m_Result = Global.Audio_InOut.WaveNative.WaveNative.waveOutOpen(m_hWaveOut, device, wFormat, m_BufferProc, 0, Global.Audio_InOut.WaveNative.WaveNative.CALLBACK_FUNCTION)

        If m_Result <> Global.Audio_InOut.WaveNative.WaveNative.MMSYSERR_NOERROR Then
            Global.Audio_InOut.WaveNative.WaveNative.DecodeError("WaveOutOpen", m_Result)

            Return False
        End If


        ' A failed prepare is reported, the device is closed again and OutputOn returns False.
        ReDim m_Buffers(m_OutBuffersCount - 1)
        For i As Integer = 0 To m_OutBuffersCount - 1
            ReDim m_Buffers(i).Data(bufferSize - 1)

            'pin for header
            m_Buffers(i).gcHandleHeader = System.Runtime.InteropServices.GCHandle.Alloc(m_Buffers(i).Header, System.Runtime.InteropServices.GCHandleType.Pinned)

            'pin for array
            m_Buffers(i).gcHandleData = System.Runtime.InteropServices.GCHandle.Alloc(m_Buffers(i).Data, System.Runtime.InteropServices.GCHandleType.Pinned)

            'setup
            m_Buffers(i).Header.lpData = m_Buffers(i).gcHandleData.AddrOfPinnedObject
            ' Length is in bytes: 1024 samples * 2 = 2048 bytes.
            m_Buffers(i).Header.dwBufferLength = m_BufferSize * 2           '16bit = 2 bytes
            m_Buffers(i).Header.dwFlags = 0&
            m_Buffers(i).Header.dwLoops = 0&
            m_Buffers(i).Header.lpNext = IntPtr.Zero
            m_Buffers(i).Header.reserved = 0&
            ' The driver keeps the address of the header it is given, so it gets the pinned copy.
            System.Runtime.InteropServices.Marshal.StructureToPtr(m_Buffers(i).Header, m_Buffers(i).gcHandleHeader.AddrOfPinnedObject, False)

            m_Result = Global.Audio_InOut.WaveNative.WaveNative.waveOutPrepareHeader(m_hWaveOut, m_Buffers(i).gcHandleHeader.AddrOfPinnedObject, System.Runtime.InteropServices.Marshal.SizeOf(m_Buffers(i).Header))
            Global.Audio_InOut.WaveNative.WaveNative.DecodeError("waveOutPrepareHeader", m_Result)
            If m_Result <> Global.Audio_InOut.WaveNative.WaveNative.MMSYSERR_NOERROR Then
                m_OutBuffersCount = i + 1
                m_OutputActive = True
                OutputOff()
                Return False
            End If

        Next

        ' The timer starts only after this flag is set, because FillBuffers does nothing while it
        ' is False.
        m_OutputActive = True
        m_OutBuffersActive = 0
        m_ActualBuffer = 0

        'spustim timer
        Timer_Start(50)

        Return True
    End Function

    ''' <summary>
    ''' Order matters: stop the timer so nothing new is written, wait until the device returns every
    ''' queued buffer, unprepare, close, and free the pins last. Calling it while output is off only
    ''' stops the timer.
    ''' </summary>
    Friend Sub OutputOff()
        Timer_Stop()
        If m_OutputActive = False Then Exit Sub

        m_OutputActive = False
        ' ----- stop the device
        Dim i, cnt As Integer
        ' Waits for MM_WOM_DONE on every queued buffer. This lasts as long as the queued audio
        ' plays, about 8 * 1024 / 44100 = 186 ms with the player's settings.
        While m_OutBuffersActive > 0
            Threading.Thread.Sleep(10)
        End While

        ' ----- unprepare Hedaers
        For i = 0 To m_OutBuffersCount - 1
            ' Up to 100 tries 100 ms apart while the driver still holds the header. Only the last
            ' result is reported.
            For cnt = 1 To 100
                m_Result = Global.Audio_InOut.WaveNative.WaveNative.waveOutUnprepareHeader(m_hWaveOut, m_Buffers(i).gcHandleHeader.AddrOfPinnedObject, System.Runtime.InteropServices.Marshal.SizeOf(m_Buffers(i).Header))

                If m_Result = Global.Audio_InOut.WaveNative.WaveNative.MMSYSERR_NOERROR Then
                    Exit For    'v pripade diskoverani chyby neni restartovani potreba
                Else
                    Threading.Thread.Sleep(100)
                End If
            Next

            Global.Audio_InOut.WaveNative.WaveNative.DecodeError("waveOutUnprepareHeader", m_Result)

        Next


        ' ----- Close the device
        For cnt = 1 To 100
            m_Result = Global.Audio_InOut.WaveNative.WaveNative.waveOutClose(m_hWaveOut)

            If m_Result = Global.Audio_InOut.WaveNative.WaveNative.MMSYSERR_NOERROR Then
                Exit For    'v pripade diskoverani chyby neni restartovani potreba
            Else
                Threading.Thread.Sleep(100)
            End If

        Next

        Global.Audio_InOut.WaveNative.WaveNative.DecodeError("waveOutClose", m_Result)


        ' Pins are freed only after close, when the driver can no longer touch this memory.
        For i = 0 To m_OutBuffersCount - 1
            m_Buffers(i).gcHandleHeader.Free()
            m_Buffers(i).gcHandleData.Free()
        Next

    End Sub

#End Region

#Region "private"
    ''' <summary>
    ''' Runs on a driver thread. Only MM_WOM_DONE is handled; it marks one slot as free again.
    ''' </summary>
    Private Sub WaveCallBack(ByVal hwOut As IntPtr, ByVal uMsg As Integer, ByVal dwInstance As Integer, ByRef wavhdr As Global.Audio_InOut.WaveNative.WaveNative.WAVEHDR, ByVal dwParam2 As Integer)

        Select Case uMsg
            Case Global.Audio_InOut.WaveNative.WaveNative.MM_WOM_DONE
                Threading.Interlocked.Decrement(m_OutBuffersActive)
        End Select

    End Sub

    ''' <summary>
    ''' Fills and queues slots in ring order until all are queued, the device refuses one, or output
    ''' is switched off. The index moves before the fill, so the first buffer written after OutputOn
    ''' is slot 1.
    ''' </summary>
    Private Sub FillBuffers()

        Do While (m_OutBuffersActive < m_OutBuffersCount) And m_OutputActive

            m_ActualBuffer = m_ActualBuffer + 1
            If m_ActualBuffer >= m_OutBuffersCount Then m_ActualBuffer = 0
            m_FillProc(m_Buffers(m_ActualBuffer).Data)

            m_Result = Global.Audio_InOut.WaveNative.WaveNative.waveOutWrite(m_hWaveOut, m_Buffers(m_ActualBuffer).gcHandleHeader.AddrOfPinnedObject, System.Runtime.InteropServices.Marshal.SizeOf(m_Buffers(m_ActualBuffer).Header))
            ' Only a write the device accepted counts as queued.
            If m_Result = Global.Audio_InOut.WaveNative.WaveNative.MMSYSERR_NOERROR Then
                Threading.Interlocked.Increment(m_OutBuffersActive)
            Else
                If m_ActualBuffer = 0 Then m_ActualBuffer = m_OutBuffersCount
                m_ActualBuffer = m_ActualBuffer - 1
                Exit Do
            End If
        Loop

    End Sub

#End Region

End Module
End Namespace
