' Synthesizes a sine tone and sends it once to an output device, printing the sample position
' reported before and after the send. It then closes the device and disposes the buffer.
Imports System
Imports LC.Wave

Class Program
    Shared Sub Main(ByVal args() As String)

        Try
            Dim od As New LC.Wave.OutputDevice(0, 2, 44100, 16)

            Dim buffers(0) As LC.Wave.WaveformBuffer
            Dim waiters(buffers.Length - 1) As IAsyncResult
            Dim lock As New Object

            Dim position As LC.Timers.Time

            For i As Integer = 0 To buffers.Length - 1
                ' The array has one element, so each iteration fills index 0.
                buffers(0) = SynthesizeSine(180000)

            Next

            position = od.GetPosition(LC.Timers.TimeType.Samples)
            Console.WriteLine(position.samples.ToString())

            od.Send(buffers(0))

            position = od.GetPosition(LC.Timers.TimeType.Samples)
            Console.WriteLine(position.samples.ToString())

            ' The device is closed before the buffer it was sent is disposed.
            od.Close()
            For i As Integer = 0 To buffers.Length - 1
                buffers(i).Dispose()
            Next

        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

        Console.WriteLine("Done.")
        Console.Read()

    End Sub

    Private Shared Function SynthesizeSine(ByVal length As Integer) As LC.Wave.WaveformBuffer

        Dim buf As New LC.Wave.WaveformBuffer(length * 4) ' 16-bit stereo
        ' One cycle spans 450 frames, about 98 Hz at 44100 samples per second.
        Dim inc As Single = 1.0F / 450.0F
        Dim phase As Single = 0.0F
        Dim y As Single
        Dim tmp As Short
        Dim i As Integer = 0

        For n As Integer = 0 To length - 1
            y = Math.Sin(2 * Math.PI * phase)
            ' Since y stays within -1 to 1, the scaled value fits a Short.
            tmp = CShort(32767.0F * y)

            ' Each sample is stored low byte first, and identical data goes to both channels.
            buf(i) = tmp And &HFF
            i += 1
            buf(i) = (tmp >> 8) And &HFF
            i += 1
            buf(i) = tmp And &HFF
            i += 1
            buf(i) = (tmp >> 8) And &HFF
            i += 1

            phase = phase + inc
            ' Wrapping keeps phase in [0, 1), so float precision does not erode over many samples.
            If phase >= 1.0F Then phase -= 1.0F

        Next

        Return buf

    End Function

End Class
