''' <summary>
''' Plays what the default wave-in device records on the default wave-out device, live. Recorded
''' buffers wait in a short queue; when none is waiting the output is silent.
''' </summary>
Public Class RecPlayer

	Private Const Rate As Integer = 44100
	Private Const BufferSamples As Integer = 1024
	Private Const MaxWaiting As Integer = 8

	Private recorder As WaveLib.WaveInRecorder
	Private player As WaveLib.WaveOutPlayer
	Private waiting As New Queue(Of Short())

	Public Sub Start()
		[Stop]()
		player = New WaveLib.WaveOutPlayer(-1, Rate, 1, BufferSamples, 4, AddressOf FillBuffer)
		recorder = New WaveLib.WaveInRecorder(-1, Rate, 1, BufferSamples, 4, AddressOf DataRecorded)
	End Sub

	Public Sub [Stop]()
		If recorder IsNot Nothing Then recorder.Dispose()
		If player IsNot Nothing Then player.Dispose()
		recorder = Nothing
		player = Nothing
		SyncLock waiting
			waiting.Clear()
		End SyncLock
	End Sub

	Private Sub DataRecorded(ByVal data() As Short)
		SyncLock waiting
			' The oldest buffer is dropped when the output falls behind.
			If waiting.Count >= MaxWaiting Then waiting.Dequeue()
			waiting.Enqueue(data)
		End SyncLock
	End Sub

	Private Sub FillBuffer(ByVal data() As Short)
		Dim recorded() As Short = Nothing
		SyncLock waiting
			If waiting.Count > 0 Then recorded = waiting.Dequeue()
		End SyncLock
		Array.Clear(data, 0, data.Length)
		If recorded IsNot Nothing Then Array.Copy(recorded, data, Math.Min(recorded.Length, data.Length))
	End Sub

End Class
