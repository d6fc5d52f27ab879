''' <summary>
''' Plays a sine of Frequency Hz at a quarter of full scale on the default wave-out device.
''' Frequency may change while it plays; the phase runs on without a jump.
''' </summary>
Public Class SineWavePlayer

	Private Const Rate As Integer = 44100

	''' <summary>
	''' Starts at 1000 Hz, the position slider's first value.
	''' </summary>
	Public Frequency As Single = 1000

	Private player As WaveLib.WaveOutPlayer
	Private phase As Double

	Public Sub PlayStart()
		PlayStop()
		phase = 0
		player = New WaveLib.WaveOutPlayer(-1, Rate, 1, 1024, 4, AddressOf FillBuffer)
	End Sub

	Public Sub PlayStop()
		If player IsNot Nothing Then player.Dispose()
		player = Nothing
	End Sub

	Private Sub FillBuffer(ByVal data() As Short)
		Dim stepPerSample As Double = 2 * Math.PI * Frequency / Rate
		For i As Integer = 0 To data.Length - 1
			data(i) = CShort(Math.Sin(phase) * 8192)
			phase += stepPerSample
			If phase > 2 * Math.PI Then phase -= 2 * Math.PI
		Next
	End Sub

End Class
