''' <summary>
''' Plays a wave file (PCM, 8 or 16 bit) that lies beside the program, mixed to one channel.
''' With Follow off it plays forward at normal speed and, at the end, loops or goes back to the
''' start and stays silent. With Follow on, the position moves toward DesiredPos (0..1): each
''' TimedUpdate sets the speed to ResponseSpeed times the distance in seconds, limited to
''' MaxSpeedUP forward and MaxSpeedDW backward (1 = normal speed), and holds still while that is
''' below Margin % of the limit. VolumeUP and VolumeDW (0..1) are the volumes while moving forward
''' and backward. Stereo plays two channels, panned by Pan (-0.5 left .. +0.5 right).
''' </summary>
Public Class WaveFilePlayer

	Private Const BufferSamples As Integer = 2048
	Private Const BufferCount As Integer = 4

	Public FileName As String = ""
	Public DesiredPos As Double
	Public Pan As Double
	Public VolumeUP As Double = 1
	Public VolumeDW As Double = 1

	Private ResponseSpeed As Integer = 5
	Private Margin As Integer = 20
	Private MaxSpeedUP As Double = 1
	Private MaxSpeedDW As Double = 1
	Private Follow As Boolean = True
	Private Looping As Boolean
	Private Stereo As Boolean
	Private OutDevice As Integer = -1

	Private player As WaveLib.WaveOutPlayer
	Private LoadedFile As String = ""
	Private Samples() As Single = {}
	Private Rate As Integer
	' Position in frames of the file, and frames moved per output frame (negative: backward).
	Private Pos As Double
	Private Speed As Double
	Private AtEnd As Boolean
	Private FillTicks As Long

	''' <summary>
	''' A new file starts from its beginning; the same file goes on where it was. Plays nothing
	''' when the file is missing or not PCM.
	''' </summary>
	Public Sub PlayStart()
		PlayStop()
		If FileName <> LoadedFile Then
			LoadedFile = FileName
			Samples = ReadWaveFile(IO.Path.Combine(ProgramFolder(), FileName), Rate)
			Pos = 0
		End If
		If Samples.Length < 2 Then Exit Sub
		AtEnd = False
		player = New WaveLib.WaveOutPlayer(OutDevice, Rate, If(Stereo, 2, 1), BufferSamples, BufferCount, AddressOf FillBuffer)
	End Sub

	Public Sub PlayStop()
		If player IsNot Nothing Then player.Dispose()
		player = Nothing
	End Sub

	Public ReadOnly Property PositionNormalized() As Double
		Get
			If Samples.Length < 2 Then Return 0
			Return Pos / (Samples.Length - 1)
		End Get
	End Property

	Public Sub TimedUpdate()
		If Not Follow OrElse Samples.Length < 2 Then Exit Sub
		Dim s As Double = (DesiredPos * (Samples.Length - 1) - Pos) / Rate * ResponseSpeed
		s = Math.Max(-MaxSpeedDW, Math.Min(MaxSpeedUP, s))
		If Math.Abs(s) < Margin / 100 * If(s >= 0, MaxSpeedUP, MaxSpeedDW) Then s = 0
		Speed = s
	End Sub

	Public Function GetBufferSamplesCount() As Integer
		Return BufferSamples
	End Function

	Public Function GetBufferFillTimeMicrosec() As Long
		Return FillTicks * 1000000 \ Stopwatch.Frequency
	End Function

	Public Sub SetOutDevice(ByVal Device As Integer)
		OutDevice = Device
	End Sub

	Public Sub SetResponseSpeed(ByVal Value As Integer)
		ResponseSpeed = Value
	End Sub

	Public Sub SetMargin(ByVal Percent As Integer)
		Margin = Percent
	End Sub

	Public Sub SetMaxSpeedUP(ByVal Value As Double)
		MaxSpeedUP = Value
	End Sub

	Public Sub SetMaxSpeedDW(ByVal Value As Double)
		MaxSpeedDW = Value
	End Sub

	Public Sub SetFollow(ByVal Value As Boolean)
		Follow = Value
	End Sub

	Public Sub SetLooping(ByVal Value As Boolean)
		Looping = Value
	End Sub

	''' <summary>
	''' A change while playing reopens the output with the new channel count.
	''' </summary>
	Public Sub SetStereo(ByVal Value As Boolean)
		If Value = Stereo Then Exit Sub
		Stereo = Value
		If player IsNot Nothing Then PlayStart()
	End Sub

	Private Sub FillBuffer(ByVal data() As Short)
		Dim watch As Stopwatch = Stopwatch.StartNew()
		Dim channels As Integer = data.Length \ BufferSamples
		Dim gainL As Double = Math.Min(1, 1 - 2 * Pan)
		Dim gainR As Double = Math.Min(1, 1 + 2 * Pan)
		Dim last As Integer = Samples.Length - 1
		If Not Follow Then Speed = If(AtEnd, 0, 1)
		For i As Integer = 0 To BufferSamples - 1
			Dim v As Double = 0
			If Speed <> 0 Then
				Dim k As Integer = CInt(Math.Floor(Pos))
				v = Samples(k) + (Samples(Math.Min(k + 1, last)) - Samples(k)) * (Pos - k)
				v *= If(Speed > 0, VolumeUP, VolumeDW) * 32767
				Pos += Speed
				If Pos > last Then
					If Looping Then
						Pos -= last
					ElseIf Follow Then
						Pos = last
						Speed = 0
					Else
						Pos = 0
						Speed = 0
						AtEnd = True
					End If
				ElseIf Pos < 0 Then
					If Looping Then Pos += last Else Pos = 0 : Speed = 0
				End If
			End If
			If channels = 1 Then
				data(i) = CShort(v)
			Else
				data(2 * i) = CShort(v * gainL)
				data(2 * i + 1) = CShort(v * gainR)
			End If
		Next
		FillTicks = watch.ElapsedTicks
	End Sub

	''' <summary>
	''' The frames of a PCM wave file as -1..1, channels mixed; empty when the file is missing or
	''' of another kind.
	''' </summary>
	Private Shared Function ReadWaveFile(ByVal Path As String, ByRef Rate As Integer) As Single()
		If Not IO.File.Exists(Path) Then Return New Single() {}
		Dim b() As Byte = IO.File.ReadAllBytes(Path)
		Dim channels, bits As Integer
		Dim p As Integer = 12
		Do While p + 8 <= b.Length AndAlso b.Length >= 12 AndAlso Text.Encoding.ASCII.GetString(b, 0, 4) = "RIFF"
			Dim id As String = Text.Encoding.ASCII.GetString(b, p, 4)
			Dim size As Integer = BitConverter.ToInt32(b, p + 4)
			If id = "fmt " AndAlso BitConverter.ToInt16(b, p + 8) = 1 Then
				channels = BitConverter.ToInt16(b, p + 10)
				Rate = BitConverter.ToInt32(b, p + 12)
				bits = BitConverter.ToInt16(b, p + 22)
			ElseIf id = "data" AndAlso channels > 0 AndAlso (bits = 8 OrElse bits = 16) Then
				Dim bytes As Integer = bits \ 8
				Dim frames As Integer = Math.Min(size, b.Length - p - 8) \ (bytes * channels)
				Dim result(frames - 1) As Single
				For f As Integer = 0 To frames - 1
					For c As Integer = 0 To channels - 1
						Dim at As Integer = p + 8 + (f * channels + c) * bytes
						result(f) += CSng(If(bits = 16, BitConverter.ToInt16(b, at) / 32768, (b(at) - 128) / 128) / channels)
					Next
				Next
				Return result
			End If
			p += 8 + size + (size And 1)
		Loop
		Return New Single() {}
	End Function

End Class
