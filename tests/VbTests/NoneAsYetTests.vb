''' <summary>
''' Checks a clock control hosted on a form: DisplayTime reads back in the long time format, an
''' empty string reads back as midnight, and an AlarmTime that is not a time raises an error quoting
''' the input. A blue BodyColor must show in the painted rim.
''' </summary>
Public Class NoneAsYetTests

    <Fact>
    Public Sub ClockTakesTimesAndPaintsItsFace()
        Dim f As New Form()
        Dim clock As New NoneAsYet.Clock()
        f.Controls.Add(clock)
        clock.DisplayTime = "13:45:10"
        Assert.Equal(CDate("13:45:10").ToLongTimeString(), clock.DisplayTime)
        clock.DisplayTime = ""
        Assert.Equal(CDate("00:00:00").ToLongTimeString(), clock.DisplayTime)
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() clock.AlarmTime = "no time")
        Assert.Contains("""no time"" cannot be converted", ex.Message)

        clock.BodyColor = Color.Blue
        Using shot As New Bitmap(clock.Width, clock.Height)
            clock.DrawToBitmap(shot, New Rectangle(Point.Empty, shot.Size))
            Dim rim As Color = shot.GetPixel(clock.Width \ 2, 3)
            Assert.True(rim.B > 2 * rim.R AndAlso rim.B > 2 * rim.G, rim.ToString())
        End Using
    End Sub

End Class
