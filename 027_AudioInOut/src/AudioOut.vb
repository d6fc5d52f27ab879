Imports System.Threading
Imports System.Runtime.InteropServices

Public Module AudioOut
    Friend Delegate Sub BufferFillEventHandler(ByRef data() As Int16)
    ''' <summary>
    ''' Kept in a module field because winmm holds the callback pointer while the device is open. A
    ''' delegate referenced only by a local could be collected, and the native call would then jump
    ''' into freed code.
    ''' </summary>
    Private m_BufferProc As New WaveNative.WaveDelegate(AddressOf WaveCallBack)
    Private m_Buffers() As Buffer
    Private m_OutputActive As Boolean
    Private m_hWaveOut As IntPtr
    Private m_ActualBuffer As Integer
    Private m_BufferSize As Integer
    Private m_BufferCount As Integer
    Private m_ActiveOutBuffers As Integer
    Private m_FillProc As BufferFillEventHandler


    Private Structure Buffer    'PER OGNI BUFFER
        Dim Header As WaveNative.WaveHdr    'dati Wave
        Dim Data() As Int16                 'dati audio
        Dim gcHandleHeader As GCHandle      'per il riferimento in memoria all'header wave
        Dim gcHandleData As GCHandle        'per il riferimento in memoria ai dati audio
    End Structure

    'AUDIO OUT IN ENTRATA DOBBIAMO AVERE I DATI AUDIO CHE SONO STATI ELABORATI GIA'!!!

    Private Sub WaveCallBack(ByVal hwOut As IntPtr, ByVal uMsg As Int32, ByVal dwInstance As Int32, _
        ByRef wavHdr As WaveNative.WaveHdr, ByVal dwParam2 As Int32)

        'All audio calls and callbacks are executed on seperate threads making TimerWorking synchronization essential

        Select Case uMsg
            Case WaveNative.MM_WOM_OPEN         'using for buffers?
            Case WaveNative.MM_WOM_CLOSE        'using for buffers?
            Case WaveNative.MM_WOM_DONE         'using for buffers?
                ' Runs on a winmm thread. The device has finished playing one buffer, so the timer
                ' may queue another in its place.
                Interlocked.Decrement(m_ActiveOutBuffers) 'il buffer è stato svuotato...
        End Select


    End Sub

    ''' <summary>
    ''' Advances the ring index, lets the caller's routine fill that buffer, queues it on the device
    ''' and counts it as in flight. Returns False when the device refuses the buffer.
    ''' </summary>
    Private Function FillBuffer() As Boolean
        Dim res As Integer

        'PERCHE' QUESTA SCRITTURA CON SYNCLOCK??
        SyncLock lockobject
            'scegliamo l'indice circolare
            m_ActualBuffer += 1
            ' OutputOn leaves the index at 0, so the first write uses buffer 1. With 4 buffers the
            ' writes go 1, 2, 3, 0, 1 and so on.
            If (m_ActualBuffer >= m_BufferCount) Then m_ActualBuffer = 0
            'aggiorniamo il Buffer 
            'by calling the client to fill the buffer
            'se il fillproc esiste, scrive i dati sul buffer con indice corrente!!
            If (Not m_FillProc Is Nothing) AndAlso m_OutputActive Then
                ' The header points at this pinned array, so the routine must write into its
                ' existing elements. It must not assign a new array.
                m_FillProc(m_Buffers(m_ActualBuffer).Data)
            End If

            'scriviamo il buffer
            res = WaveNative.waveOutWrite(m_hWaveOut, m_Buffers(m_ActualBuffer).gcHandleHeader.AddrOfPinnedObject(), Marshal.SizeOf(m_Buffers(m_ActualBuffer).Header))
            If (res <> 0) Then
                MsgBox("waveOutWrite - " & WaveNative.MMSYSERR(res))
                ' The buffer was not queued, so the next call fills and writes it again.
                m_ActualBuffer -= 1
            Else
                Interlocked.Increment(m_ActiveOutBuffers)
            End If
        End SyncLock
        Return res = 0
    End Function

    Friend Sub OutputOff()
        Timer_Stop()
        ' OutputOn calls this before anything is open. The flag turns that call into a no-op,
        ' apart from stopping the timer.
        If Not m_OutputActive Then Exit Sub
        m_OutputActive = False

        Dim res As Integer
        ' Reset marks every queued buffer as done. Each one raises MM_WOM_DONE, which drains the
        ' counter that the loop below waits on.
        res = WaveNative.waveOutReset(m_hWaveOut)  'provoca il riavviamento 
        If (res <> 0) Then MsgBox("waveOutReset - " & WaveNative.MMSYSERR(res))

        ' Headers can only be unprepared once the device has given every buffer back.
        Do While m_ActiveOutBuffers > 0
            Thread.Sleep(10)
        Loop
        Dim i As Integer
        For i = 0 To m_BufferCount - 1
            res = WaveNative.waveOutUnprepareHeader(m_hWaveOut, m_Buffers(i).gcHandleHeader.AddrOfPinnedObject(), Marshal.SizeOf(m_Buffers(i).Header))
            If (res <> 0) Then MsgBox("waveOutUnprepareHeader - " & WaveNative.MMSYSERR(res))
        Next
        res = WaveNative.waveOutClose(m_hWaveOut)
        If (res <> 0) Then MsgBox("waveOutClose - " & WaveNative.MMSYSERR(res))
        ' The pins are released only after close, so the driver no longer reads this memory when
        ' the GC is free to move it.
        For i = 0 To m_BufferCount - 1
            m_Buffers(i).gcHandleHeader.Free()
            m_Buffers(i).gcHandleData.Free()
        Next
    End Sub

    ' device è il device immesso 0,1,2...
    Friend Function OutputOn(ByVal device As Integer, ByVal format As WaveFormat, ByVal bufferSize As Integer, ByVal bufferCount As Integer, ByVal fillProc As BufferFillEventHandler) As Boolean
        ' Any earlier session is closed first, so one device handle and one buffer ring exist at a
        ' time.
        OutputOff()
        m_BufferSize = bufferSize
        m_BufferCount = bufferCount
        m_FillProc = fillProc

        Dim res As Integer
        res = WaveNative.waveOutOpen(m_hWaveOut, device, format, m_BufferProc, 0, WaveNative.CALLBACK_FUNCTION)

        If (res <> 0) Then
            MsgBox("WaveOutOpen - " & WaveNative.MMSYSERR(res))
            Return False
        End If

        m_OutputActive = True

        ' The buffers are built only after the open succeeds. On failure the earlier array is left
        ' as it is.
        ReDim m_Buffers(0 To m_BufferCount - 1) 'init dei buffers
        Dim i As Integer

        For i = 0 To m_BufferCount - 1  'per ogni buffer
            ReDim m_Buffers(i).Data(0 To bufferSize - 1)
            m_Buffers(i).gcHandleHeader = GCHandle.Alloc(m_Buffers(i).Header, GCHandleType.Pinned)
            m_Buffers(i).gcHandleData = GCHandle.Alloc(m_Buffers(i).Data, GCHandleType.Pinned)  'handles to be used inside Buffer Struct for memory referencing
            m_Buffers(i).Header.lpData = m_Buffers(i).gcHandleData.AddrOfPinnedObject() 'get reference and dimension the system audio Wave header
            ' The length is in bytes and each Int16 sample takes 2. For example, 1024 samples give
            ' 2048 bytes.
            m_Buffers(i).Header.dwBufferLength = m_BufferSize * 2
            m_Buffers(i).Header.dwFlags = 0
            m_Buffers(i).Header.dwLoops = 0
            m_Buffers(i).Header.lpNext = IntPtr.Zero
            m_Buffers(i).Header.reserved = 0
            ' The driver keeps the address of the header it is given, so it gets the pinned copy.
            Marshal.StructureToPtr(m_Buffers(i).Header, m_Buffers(i).gcHandleHeader.AddrOfPinnedObject(), False)
            res = WaveNative.waveOutPrepareHeader(m_hWaveOut, m_Buffers(i).gcHandleHeader.AddrOfPinnedObject(), Marshal.SizeOf(m_Buffers(i).Header))
            'When called the waveout class feeds our buffers from waveheaders allocated to audio data memory locations
            If (res <> 0) Then
                MsgBox("waveOutPrepareHeader - " & WaveNative.MMSYSERR(res))
                m_BufferCount = i + 1
                OutputOff()
                Return False
            End If
        Next
        m_ActiveOutBuffers = 0
        m_ActualBuffer = 0
        ' Every 50 ms the tick requeues any buffers the device has finished.
        Timer_Start(50)

        Return True

    End Function
    Private lockobject As New Object   'serve per il syncronizing thread lock. Pensare!

    Dim TimerWorking As Boolean = False
    Private WithEvents mTimer As System.Windows.Forms.Timer 'created
    ''' <summary>
    ''' A Windows Forms timer, so this runs on the UI thread. It writes the in-flight and total
    ''' counts into the form title.
    ''' </summary>
    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mTimer.Tick
        'We fill the buffers since windows will call us on thread.  If any buffer is available fill it        
        Form1.Text = m_ActiveOutBuffers.ToString & " " & m_BufferCount.ToString

        ' Keeps queuing until every buffer is on the device, the device refuses one, or output has
        ' been switched off.
        Do While m_ActiveOutBuffers < m_BufferCount AndAlso m_OutputActive   'quando meno è uguale... (nessun viene svuotato rimpiazzato)
            'When is it that the buffer is emptied?
            If Not FillBuffer() Then Exit Do
        Loop

    End Sub

    Private Sub Timer_Start(ByVal millisec As Integer)
        ' Replaces any earlier timer. The WithEvents field moves the Tick handler to the new
        ' instance.
        mTimer = Nothing
        'Initialise our timer. Use the MM timer for more accuracy!(ha la priorità sopra windows!)
        mTimer = New System.Windows.Forms.Timer

        mTimer.Interval = millisec
        mTimer.Start()
    End Sub

    Private Sub Timer_Stop()
        If mTimer IsNot Nothing Then mTimer.Stop()
    End Sub

End Module
