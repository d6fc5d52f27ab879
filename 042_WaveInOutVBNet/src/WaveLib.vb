Imports System.Runtime.InteropServices
Imports System.Threading

Namespace WaveLib

	''' <summary>
	''' winmm waveform functions. Headers and sample data live in unmanaged memory, so their
	''' addresses stay valid for as long as the device holds them.
	''' </summary>
	Friend Module WaveNative

		''' <summary>
		''' The MMSYSERR_NOERROR value is what waveOutOpen and waveInOpen return on success;
		''' CALLBACK_FUNCTION makes the device call a delegate; MM_WOM_DONE and MM_WIM_DATA are the
		''' only messages the two WaveCallback methods act on.
		''' </summary>
		Friend Const MMSYSERR_NOERROR As Integer = 0
		Friend Const CALLBACK_FUNCTION As Integer = &H30000
		Friend Const MM_WOM_DONE As Integer = &H3BD
		Friend Const MM_WIM_DATA As Integer = &H3C0

		' WAVEHDR: lpData, then the Integers dwBufferLength, dwBytesRecorded, dwUser, dwFlags,
		' dwLoops, then lpNext and reserved.
		Friend Const WAVEHDR_SIZE As Integer = 48
		''' <summary>
		''' These offsets count lpData as 8 bytes wide, so dwBufferLength sits right after it at 8,
		''' and each following Integer is 4 bytes further on.
		''' </summary>
		Friend Const HDR_BUFFERLENGTH As Integer = 8
		Friend Const HDR_BYTESRECORDED As Integer = 12
		Friend Const HDR_USER As Integer = 16

		''' <summary>
		''' Laid out as the winmm format block; cbSize is never set, so it stays 0.
		''' </summary>
		Friend Structure WAVEFORMATEX
			Dim wFormatTag As Short
			Dim nChannels As Short
			Dim nSamplesPerSec As Integer
			Dim nAvgBytesPerSec As Integer
			Dim nBlockAlign As Short
			Dim wBitsPerSample As Short
			Dim cbSize As Short

			' 16-bit PCM.
			Friend Sub New(ByVal rate As Integer, ByVal channels As Integer)
				' Each frame holds one 16-bit sample per channel. For stereo at 44100, nBlockAlign
				' is 2 * 2 = 4 and nAvgBytesPerSec is 44100 * 4 = 176400.
				wFormatTag = 1
				nChannels = CShort(channels)
				nSamplesPerSec = rate
				nBlockAlign = CShort(channels * 2)
				nAvgBytesPerSec = rate * nBlockAlign
				wBitsPerSample = 16
			End Sub
		End Structure

		''' <summary>
		''' The shape of the function winmm calls when CALLBACK_FUNCTION is passed, with the header
		''' address in wavhdr.
		''' </summary>
		Friend Delegate Sub WaveDelegate(ByVal hwave As IntPtr, ByVal uMsg As Integer, ByVal dwUser As Integer, ByVal wavhdr As IntPtr, ByVal dwParam2 As Integer)

		<DllImport("winmm.dll")> Friend Function waveOutGetNumDevs() As Integer
		End Function
		<DllImport("winmm.dll")> Friend Function waveOutOpen(ByRef hWaveOut As IntPtr, ByVal uDeviceID As Integer, ByRef lpFormat As WAVEFORMATEX, ByVal dwCallback As WaveDelegate, ByVal dwInstance As Integer, ByVal dwFlags As Integer) As Integer
		End Function
		<DllImport("winmm.dll")> Friend Function waveOutPrepareHeader(ByVal hWaveOut As IntPtr, ByVal lpWaveOutHdr As IntPtr, ByVal uSize As Integer) As Integer
		End Function
		<DllImport("winmm.dll")> Friend Function waveOutUnprepareHeader(ByVal hWaveOut As IntPtr, ByVal lpWaveOutHdr As IntPtr, ByVal uSize As Integer) As Integer
		End Function
		<DllImport("winmm.dll")> Friend Function waveOutWrite(ByVal hWaveOut As IntPtr, ByVal lpWaveOutHdr As IntPtr, ByVal uSize As Integer) As Integer
		End Function
		<DllImport("winmm.dll")> Friend Function waveOutReset(ByVal hWaveOut As IntPtr) As Integer
		End Function
		<DllImport("winmm.dll")> Friend Function waveOutClose(ByVal hWaveOut As IntPtr) As Integer
		End Function

		<DllImport("winmm.dll")> Friend Function waveInOpen(ByRef hWaveIn As IntPtr, ByVal uDeviceID As Integer, ByRef lpFormat As WAVEFORMATEX, ByVal dwCallback As WaveDelegate, ByVal dwInstance As Integer, ByVal dwFlags As Integer) As Integer
		End Function
		<DllImport("winmm.dll")> Friend Function waveInPrepareHeader(ByVal hWaveIn As IntPtr, ByVal lpWaveInHdr As IntPtr, ByVal uSize As Integer) As Integer
		End Function
		<DllImport("winmm.dll")> Friend Function waveInUnprepareHeader(ByVal hWaveIn As IntPtr, ByVal lpWaveInHdr As IntPtr, ByVal uSize As Integer) As Integer
		End Function
		<DllImport("winmm.dll")> Friend Function waveInAddBuffer(ByVal hWaveIn As IntPtr, ByVal lpWaveInHdr As IntPtr, ByVal uSize As Integer) As Integer
		End Function
		<DllImport("winmm.dll")> Friend Function waveInStart(ByVal hWaveIn As IntPtr) As Integer
		End Function
		<DllImport("winmm.dll")> Friend Function waveInReset(ByVal hWaveIn As IntPtr) As Integer
		End Function
		<DllImport("winmm.dll")> Friend Function waveInClose(ByVal hWaveIn As IntPtr) As Integer
		End Function

		''' <summary>
		''' Headers numbered in dwUser, each with its own data block of the given size.
		''' </summary>
		Friend Function AllocHeaders(ByVal count As Integer, ByVal bytes As Integer) As IntPtr()
			' A count of 0 gives an empty array and allocates nothing.
			Dim headers(count - 1) As IntPtr
			For i As Integer = 0 To count - 1
				headers(i) = Marshal.AllocHGlobal(WAVEHDR_SIZE)
				' Zeroing the new header first leaves the flags, loops and link fields at 0 before
				' the device sees it.
				Marshal.Copy(New Byte(WAVEHDR_SIZE - 1) {}, 0, headers(i), WAVEHDR_SIZE)
				' Offset 0 is lpData, the address of this header's own sample block.
				Marshal.WriteIntPtr(headers(i), Marshal.AllocHGlobal(bytes))
				Marshal.WriteInt32(headers(i), HDR_BUFFERLENGTH, bytes)
				' The callback reads this number back to find which buffer the device returned.
				Marshal.WriteInt32(headers(i), HDR_USER, i)
			Next
			Return headers
		End Function

		Friend Sub FreeHeaders(ByVal headers() As IntPtr)
			For Each h As IntPtr In headers
				' The data block is freed first, because its address is read from the header,
				' which is gone once freed.
				Marshal.FreeHGlobal(Marshal.ReadIntPtr(h))
				Marshal.FreeHGlobal(h)
			Next
		End Sub

	End Module

	''' <summary>
	''' Streams 16-bit PCM to a wave-out device. A worker thread calls fillProc for every buffer the
	''' device hands back and writes it again, until Dispose.
	''' </summary>
	Public Class WaveOutPlayer
		Implements IDisposable

		''' <summary>
		''' The handler must fill the whole array. It holds bufferSamples frames, with the channels
		''' interleaved.
		''' </summary>
		Public Delegate Sub BufferFillEventHandler(ByVal data() As Short)

		Private hWaveOut As IntPtr
		Private headers() As IntPtr
		Private data() As Short
		Private fillProc As BufferFillEventHandler
		' Kept in a field so the delegate lives while the device may call it.
		Private callback As WaveDelegate
		''' <summary>
		''' Numbers of the headers the device does not hold now, waiting for the worker to fill
		''' them.
		''' </summary>
		Private free As New Queue(Of Integer)
		Private signal As New AutoResetEvent(False)
		Private worker As Thread
		Private running As Boolean

		Public Shared ReadOnly Property DeviceCount() As Integer
			Get
				Return waveOutGetNumDevs()
			End Get
		End Property

		''' <summary>
		''' device -1 lets the system choose. bufferSamples counts frames: one sample per channel.
		''' </summary>
		Public Sub New(ByVal device As Integer, ByVal rate As Integer, ByVal channels As Integer, ByVal bufferSamples As Integer, ByVal bufferCount As Integer, ByVal fillProc As BufferFillEventHandler)
			' When the open fails, the exception is thrown before any memory is allocated or any
			' thread is started.
			Me.fillProc = fillProc
			callback = AddressOf WaveCallback
			Dim result As Integer = waveOutOpen(hWaveOut, device, New WAVEFORMATEX(rate, channels), callback, 0, CALLBACK_FUNCTION)
			If result <> MMSYSERR_NOERROR Then Throw New ApplicationException("waveOutOpen error " & result)
			' With 2048 frames in stereo, data holds 4096 Shorts, so each unmanaged block is 8192
			' bytes.
			ReDim data(bufferSamples * channels - 1)
			headers = AllocHeaders(bufferCount, data.Length * 2)
			' Every buffer starts as free, so the first wake of the worker fills and writes all of
			' them, giving the device its starting queue.
			For i As Integer = 0 To bufferCount - 1
				waveOutPrepareHeader(hWaveOut, headers(i), WAVEHDR_SIZE)
				free.Enqueue(i)
			Next
			running = True
			worker = New Thread(AddressOf FillLoop)
			worker.IsBackground = True
			worker.Start()
			' The event stays set until the worker waits on it, so it does not matter whether the
			' worker has reached WaitOne yet.
			signal.Set()
		End Sub

		' Runs on the device's thread: only notes which buffer came back.
		Private Sub WaveCallback(ByVal hwave As IntPtr, ByVal uMsg As Integer, ByVal dwUser As Integer, ByVal wavhdr As IntPtr, ByVal dwParam2 As Integer)
			If uMsg <> MM_WOM_DONE Then Exit Sub
			SyncLock free
				' Only the buffer number is queued here. The filling is left to the worker, so
				' this call returns quickly.
				free.Enqueue(Marshal.ReadInt32(wavhdr, HDR_USER))
			End SyncLock
			signal.Set()
		End Sub

		Private Sub FillLoop()
			Do While running
				signal.WaitOne()
				Do While running
					Dim i As Integer
					SyncLock free
						' Leaves only the inner loop. The worker then sleeps until the next
						' returned buffer sets the signal.
						If free.Count = 0 Then Exit Do
						i = free.Dequeue()
					End SyncLock
					' fillProc runs outside the lock, so a slow fill never blocks the callback.
					' The single data array can be reused because it is copied into the buffer's
					' own block before the next fill.
					fillProc(data)
					Marshal.Copy(data, 0, Marshal.ReadIntPtr(headers(i)), data.Length)
					waveOutWrite(hWaveOut, headers(i), WAVEHDR_SIZE)
				Loop
			Loop
		End Sub

		''' <summary>
		''' Stops the worker, takes back the queued buffers and closes the device.
		''' </summary>
		Public Sub Dispose() Implements IDisposable.Dispose
			' A second call does nothing.
			If Not running Then Exit Sub
			running = False
			' Wakes the worker so it sees running is False. Join then makes sure no waveOutWrite
			' can follow the reset.
			signal.Set()
			worker.Join()
			' The reset hands back every queued buffer, so each header can be unprepared. The
			' memory is freed only after close, when the device can no longer touch it.
			waveOutReset(hWaveOut)
			For Each h As IntPtr In headers
				waveOutUnprepareHeader(hWaveOut, h, WAVEHDR_SIZE)
			Next
			waveOutClose(hWaveOut)
			FreeHeaders(headers)
		End Sub

	End Class

	''' <summary>
	''' Records 16-bit PCM from a wave-in device. A worker thread hands every recorded buffer to
	''' dataProc and gives it back to the device, until Dispose.
	''' </summary>
	Public Class WaveInRecorder
		Implements IDisposable

		Public Delegate Sub BufferDoneEventHandler(ByVal data() As Short)

		Private hWaveIn As IntPtr
		Private headers() As IntPtr
		Private dataProc As BufferDoneEventHandler
		Private callback As WaveDelegate
		' Buffer number and recorded bytes of each buffer the device handed back.
		Private recorded As New Queue(Of Integer())
		Private signal As New AutoResetEvent(False)
		Private worker As Thread
		Private running As Boolean

		Public Sub New(ByVal device As Integer, ByVal rate As Integer, ByVal channels As Integer, ByVal bufferSamples As Integer, ByVal bufferCount As Integer, ByVal dataProc As BufferDoneEventHandler)
			Me.dataProc = dataProc
			callback = AddressOf WaveCallback
			Dim result As Integer = waveInOpen(hWaveIn, device, New WAVEFORMATEX(rate, channels), callback, 0, CALLBACK_FUNCTION)
			If result <> MMSYSERR_NOERROR Then Throw New ApplicationException("waveInOpen error " & result)
			' For example, 1024 frames of mono gives a 2048-byte block per buffer.
			headers = AllocHeaders(bufferCount, bufferSamples * channels * 2)
			' All buffers are with the device before recording starts, and the worker runs before
			' waveInStart, so no returned buffer waits without a reader.
			For Each h As IntPtr In headers
				waveInPrepareHeader(hWaveIn, h, WAVEHDR_SIZE)
				waveInAddBuffer(hWaveIn, h, WAVEHDR_SIZE)
			Next
			running = True
			worker = New Thread(AddressOf DataLoop)
			worker.IsBackground = True
			worker.Start()
			waveInStart(hWaveIn)
		End Sub

		Private Sub WaveCallback(ByVal hwave As IntPtr, ByVal uMsg As Integer, ByVal dwUser As Integer, ByVal wavhdr As IntPtr, ByVal dwParam2 As Integer)
			If uMsg <> MM_WIM_DATA Then Exit Sub
			SyncLock recorded
				' The pair is the header number from dwUser, then the bytes recorded.
				recorded.Enqueue(New Integer() {Marshal.ReadInt32(wavhdr, HDR_USER), Marshal.ReadInt32(wavhdr, HDR_BYTESRECORDED)})
			End SyncLock
			signal.Set()
		End Sub

		Private Sub DataLoop()
			Do While running
				signal.WaitOne()
				Do While running
					Dim item() As Integer
					SyncLock recorded
						If recorded.Count = 0 Then Exit Do
						item = recorded.Dequeue()
					End SyncLock
					' Two bytes per sample: 2048 bytes recorded gives 1024 Shorts, and 0 bytes
					' gives an empty array.
					Dim data(item(1) \ 2 - 1) As Short
					Marshal.Copy(Marshal.ReadIntPtr(headers(item(0))), data, 0, data.Length)
					' Each call gets a fresh array, so a dataProc that keeps it, as RecPlayer's
					' queue does, holds data the device will not overwrite.
					dataProc(data)
					' The buffer goes back to the device only after dataProc returns, since its
					' block was already copied out.
					waveInAddBuffer(hWaveIn, headers(item(0)), WAVEHDR_SIZE)
				Loop
			Loop
		End Sub

		Public Sub Dispose() Implements IDisposable.Dispose
			If Not running Then Exit Sub
			running = False
			signal.Set()
			worker.Join()
			' This stops recording and returns the buffers still queued. Buffers returned from
			' here on are only queued, because the worker has already ended.
			waveInReset(hWaveIn)
			For Each h As IntPtr In headers
				waveInUnprepareHeader(hWaveIn, h, WAVEHDR_SIZE)
			Next
			waveInClose(hWaveIn)
			FreeHeaders(headers)
		End Sub

	End Class

End Namespace
