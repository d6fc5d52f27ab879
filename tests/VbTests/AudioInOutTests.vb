Imports System.Reflection
Imports System.Runtime.InteropServices

Public Class AudioInOutTests

    ''' <summary>
    ''' Explicit offsets follow Xlib's button event on a 64-bit build, and the 192-byte size is that
    ''' of the whole XEvent union, so XSendEvent copies a full event; fields not set here stay zero.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit, Size:=192)>
    Private Structure XButtonEvent
        <FieldOffset(0)> Dim type As Integer
        <FieldOffset(32)> Dim window As IntPtr
        <FieldOffset(80)> Dim state As Integer
        ''' <summary>
        ''' state holds the mask of buttons held at the time of the event, and button is the pointer
        ''' button number.
        ''' </summary>
        <FieldOffset(84)> Dim button As Integer
        <FieldOffset(88)> Dim sameScreen As Integer
    End Structure

    <DllImport("libX11.so.6")> Private Shared Function XSendEvent(ByVal dpy As IntPtr, ByVal w As IntPtr, ByVal propagate As Boolean, ByVal mask As IntPtr, ByRef e As XButtonEvent) As Integer
    End Function

    ''' <summary>
    ''' Calls the button's non-public handler directly, with the form as sender, then returns the
    ''' button's caption, so the caller sees what the handler wrote on it; a missing handler or
    ''' property makes GetMethod or GetProperty return Nothing and the call throws.
    ''' </summary>
    Private Shared Function Click(ByVal f As Form, ByVal button As String) As String
        f.GetType().GetMethod(button & "_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {f, EventArgs.Empty})
        Return CType(f.GetType().GetProperty(button, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Button).Text
    End Function

    <Fact>
    Public Sub PlayStreamsTheSineAndStopEndsIt()
        Dim played As String = IO.Path.GetTempFileName()
        ' The test later reads the played samples back from the file named here, so the variable
        ' is set before any button is clicked.
        Environment.SetEnvironmentVariable("WINMM_WAVEOUT_FILE", played)
        ' The form is created by reflection from the AudioInOut assembly and never shown; only its
        ' click handlers are driven.
        Dim f As Form = CType(Activator.CreateInstance(Assembly.Load("AudioInOut").GetType("Audio_InOut.Audio_InOut")), Form)
        Try
            Click(f, "bnt_Pray")
            ' Gives playback time to queue buffers; the caption is then expected to read from 1 to
            ' 8 of 8 buffers in use, and 0 of 8 once Stop has run.
            Threading.Thread.Sleep(400)
            Assert.Matches("^[1-8] / 8$", Click(f, "bnt_GetNumBuffers"))
            Click(f, "bnt_Stop")
            Assert.Equal("0 / 8", Click(f, "bnt_GetNumBuffers"))
        Finally
            f.Dispose()
            ' Cleared in Finally so later tests in the same process do not write to this file.
            Environment.SetEnvironmentVariable("WINMM_WAVEOUT_FILE", Nothing)
        End Try
        ' What the device played: 100 Hz at -20 dBFS (amplitude 3277), 100 rising zero crossings a second.
        Dim bytes() As Byte = IO.File.ReadAllBytes(played)
        IO.File.Delete(played)
        ' Samples are 16-bit, two bytes each; at least 8192 samples must have been written.
        Dim n As Integer = bytes.Length \ 2
        Assert.True(n >= 8 * 1024)
        Dim peak, rising As Integer
        ' Starts at 1 so each sample can be compared with the one before; a rising zero crossing
        ' is a negative sample followed by a non-negative one.
        For i As Integer = 1 To n - 1
            Dim s As Integer = BitConverter.ToInt16(bytes, 2 * i)
            peak = Math.Max(peak, s)
            If BitConverter.ToInt16(bytes, 2 * i - 2) < 0 AndAlso s >= 0 Then rising += 1
        Next
        ' 3277 is 32767 / 10 rounded, the -20 dBFS amplitude; the range allows the sampled sine to
        ' fall just short of its true top.
        Assert.InRange(peak, 3270, 3277)
        ' Crossings per second are rising * 44100 / n: 8192 samples last about 0.186 s, which is
        ' 18.6 cycles at 100 Hz, so 18 or 19 crossings give about 97 or 102.
        Assert.InRange(rising * 44100.0 / n, 95, 105)
    End Sub

    ''' <summary>
    ''' 027 as a user runs it: started on its own, Play clicked (through X11, on the button's client
    ''' window), then its window closed while it plays. The program ends.
    ''' </summary>
    <Fact>
    Public Sub ClosedWhilePlayingTheProgramEnds()
        Dim played As String = IO.Path.GetTempFileName()
        ' Runs the program as its own process under mono, with the path quoted in case it holds
        ' spaces.
        Dim start As New ProcessStartInfo("mono", """" & IO.Path.Combine(IO.Path.GetDirectoryName(GetType(AudioInOutTests).Assembly.Location), "AudioInOut.exe") & """")
        start.UseShellExecute = False
        ' The output file is set only in the child's environment, not in the test process.
        start.EnvironmentVariables("WINMM_WAVEOUT_FILE") = played
        Dim dpy As IntPtr = AudioInTestTests.XOpenDisplay(IntPtr.Zero)
        Using p As Process = Process.Start(start)
            Try
                Dim w, play As IntPtr
                ' Polls up to 50 times, 200 ms apart, for the top window and then the Play button
                ' inside it; if neither appears, play stays zero.
                For i As Integer = 1 To 50
                    Threading.Thread.Sleep(200)
                    w = AudioInTestTests.FindWindow(dpy, "Audio_InOut")
                    If w <> IntPtr.Zero Then play = AudioInTestTests.FindWindow(dpy, "Play", w)
                    If play <> IntPtr.Zero Then Exit For
                Next
                Dim root, parent, children As IntPtr, n As Integer
                ' children points to an Xlib array of n windows; only its first entry is read, and
                ' the events are addressed to that window, so the button must have at least one
                ' child.
                AudioInTestTests.XQueryTree(dpy, play, root, parent, children, n)
                ' In X11, 4 and 5 are the press and release event types; the release carries 256,
                ' the first button's mask, as a real release would.
                For Each type As Integer In {4, 5}
                    XSendEvent(dpy, Marshal.ReadIntPtr(children), False, IntPtr.Zero, New XButtonEvent With {.type = type, .window = Marshal.ReadIntPtr(children), .state = If(type = 5, 256, 0), .button = 1, .sameScreen = 1})
                Next
                AudioInTestTests.XFlush(dpy)
                ' Waits up to about 5 s for the output file to grow, which shows that Play's
                ' handler has started output.
                For i As Integer = 1 To 50
                    Threading.Thread.Sleep(100)
                    If New IO.FileInfo(played).Length > 0 Then Exit For
                Next
                Assert.True(New IO.FileInfo(played).Length > 0)
                ' 33 is the X11 ClientMessage type; WM_PROTOCOLS with WM_DELETE_WINDOW in its
                ' first data slot is the message a window manager sends when the user closes a
                ' window.
                AudioInTestTests.XSendEvent(dpy, w, False, IntPtr.Zero, New AudioInTestTests.XClientMessageEvent With {.type = 33, .window = w, .format = 32,
                    .messageType = AudioInTestTests.XInternAtom(dpy, "WM_PROTOCOLS", False), .data0 = AudioInTestTests.XInternAtom(dpy, "WM_DELETE_WINDOW", False)})
                AudioInTestTests.XFlush(dpy)
                ' The program must exit on its own within 5 s; if it does not, Finally kills it so
                ' no process is left running.
                Assert.True(p.WaitForExit(5000))
            Finally
                If Not p.HasExited Then p.Kill()
                IO.File.Delete(played)
            End Try
        End Using
    End Sub

End Class
