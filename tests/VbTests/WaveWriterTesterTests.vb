Public Class WaveWriterTesterTests

    <Fact>
    Public Sub PlaysFourSecondsOfA98HzSineAndSaysDone()
        Dim played As String = IO.Path.GetTempFileName()
        Dim printed As New IO.StringWriter()
        Dim stdout As IO.TextWriter = Console.Out, stdin As IO.TextReader = Console.In
        Environment.SetEnvironmentVariable("WINMM_WAVEOUT_FILE", played)
        Console.SetOut(printed)
        Console.SetIn(New IO.StringReader(""))
        Try
            Reflection.Assembly.Load("WaveTesterWaveWriterTester").GetType("Wave_Tester.WaveWriterTester.Program").GetMethod("Main").Invoke(Nothing, New Object() {New String() {}})
        Finally
            Console.SetOut(stdout)
            Console.SetIn(stdin)
            Environment.SetEnvironmentVariable("WINMM_WAVEOUT_FILE", Nothing)
        End Try
        ' The position before Send, the position just after it (the buffer has barely begun), Done.
        Dim lines() As String = printed.ToString().Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(3, lines.Length)
        Assert.Equal("0", lines(0))
        Assert.InRange(CInt(lines(1)), 0, 4410)
        Assert.Equal("Done.", lines(2))
        ' Close let the whole buffer play: 180000 stereo frames, one 98 Hz cycle every 450 of them.
        Dim b() As Byte = IO.File.ReadAllBytes(played)
        IO.File.Delete(played)
        Assert.Equal(720000, b.Length)
        Dim cycles As Integer
        For f As Integer = 1 To 179999
            If BitConverter.ToInt16(b, 4 * f - 4) < 0 AndAlso BitConverter.ToInt16(b, 4 * f) >= 0 Then cycles += 1
        Next
        Assert.InRange(cycles, 399, 400)
        Assert.Equal(BitConverter.ToInt16(b, 4000), BitConverter.ToInt16(b, 4002))
    End Sub

End Class
