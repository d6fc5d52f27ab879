Imports System.Reflection

Public Class AudioInOutTests

    Private Shared Function Click(ByVal f As Form, ByVal button As String) As String
        f.GetType().GetMethod(button & "_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {f, EventArgs.Empty})
        Return CType(f.GetType().GetProperty(button, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Button).Text
    End Function

    <Fact>
    Public Sub PlayStreamsTheSineAndStopEndsIt()
        Dim played As String = IO.Path.GetTempFileName()
        Environment.SetEnvironmentVariable("WINMM_WAVEOUT_FILE", played)
        Dim f As Form = CType(Activator.CreateInstance(Assembly.Load("AudioInOut").GetType("Audio_InOut.Audio_InOut")), Form)
        Try
            Click(f, "bnt_Pray")
            Threading.Thread.Sleep(400)
            Assert.Matches("^[1-8] / 8$", Click(f, "bnt_GetNumBuffers"))
            Click(f, "bnt_Stop")
            Assert.Equal("0 / 8", Click(f, "bnt_GetNumBuffers"))
        Finally
            f.Dispose()
            Environment.SetEnvironmentVariable("WINMM_WAVEOUT_FILE", Nothing)
        End Try
        ' What the device played: 100 Hz at -20 dBFS (amplitude 3277), 100 rising zero crossings a second.
        Dim bytes() As Byte = IO.File.ReadAllBytes(played)
        IO.File.Delete(played)
        Dim n As Integer = bytes.Length \ 2
        Assert.True(n >= 8 * 1024)
        Dim peak, rising As Integer
        For i As Integer = 1 To n - 1
            Dim s As Integer = BitConverter.ToInt16(bytes, 2 * i)
            peak = Math.Max(peak, s)
            If BitConverter.ToInt16(bytes, 2 * i - 2) < 0 AndAlso s >= 0 Then rising += 1
        Next
        Assert.InRange(peak, 3270, 3277)
        Assert.InRange(rising * 44100.0 / n, 95, 105)
    End Sub

End Class
