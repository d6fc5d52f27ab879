Imports System.Runtime.InteropServices

''' <summary>
''' 002 runs its drawing loop from start-up and ends its process on close, so it runs here as a
''' program of its own, fed a 1000 Hz tone, and is looked at on the screen and closed through X11.
''' </summary>
Public Class AudioInTestTests

    ''' <summary>
    ''' 64-bit Xlib layout: type at 0, window at 32 after the serial, send_event and display fields,
    ''' message_type at 40, format at 48 and the data at 56, in the 192-byte XEvent size. Friend so
    ''' the AudioInOut tests reuse it.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit, Size:=192)>
    Friend Structure XClientMessageEvent
        <FieldOffset(0)> Dim type As Integer
        <FieldOffset(32)> Dim window As IntPtr
        <FieldOffset(40)> Dim messageType As IntPtr
        <FieldOffset(48)> Dim format As Integer
        <FieldOffset(56)> Dim data0 As IntPtr
    End Structure

    ''' <summary>
    ''' A zero name makes Xlib open the display named by the DISPLAY environment variable.
    ''' </summary>
    <DllImport("libX11.so.6")> Friend Shared Function XOpenDisplay(ByVal name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XDefaultRootWindow(ByVal dpy As IntPtr) As IntPtr
    End Function
    ''' <summary>
    ''' children receives a pointer to an Xlib-allocated array of n window ids.
    ''' </summary>
    <DllImport("libX11.so.6")> Friend Shared Function XQueryTree(ByVal dpy As IntPtr, ByVal w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef children As IntPtr, ByRef n As Integer) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XFetchName(ByVal dpy As IntPtr, ByVal w As IntPtr, ByRef name As IntPtr) As Integer
    End Function
    <DllImport("libX11.so.6")> Friend Shared Function XInternAtom(ByVal dpy As IntPtr, ByVal name As String, ByVal onlyIfExists As Boolean) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XResizeWindow(ByVal dpy As IntPtr, ByVal w As IntPtr, ByVal width As Integer, ByVal height As Integer) As Integer
    End Function
    <DllImport("libX11.so.6")> Friend Shared Function XSendEvent(ByVal dpy As IntPtr, ByVal w As IntPtr, ByVal propagate As Boolean, ByVal mask As IntPtr, ByRef e As XClientMessageEvent) As Integer
    End Function
    <DllImport("libX11.so.6")> Friend Shared Function XFlush(ByVal dpy As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' A window named title among the root window's descendants, or the given window's.
    ''' </summary>
    Friend Shared Function FindWindow(ByVal dpy As IntPtr, ByVal title As String, Optional ByVal under As IntPtr = Nothing) As IntPtr
        Dim root, parent, children As IntPtr, n As Integer
        ' A zero under starts at the root; passing a window already found narrows the search to
        ' that window's descendants.
        XQueryTree(dpy, If(under = IntPtr.Zero, XDefaultRootWindow(dpy), under), root, parent, children, n)
        ' Depth-first: each child's own name is checked before its subtree and before the next
        ' sibling, so the first match in that order wins; a window without a name (XFetchName
        ' returns 0) is only descended into.
        For i As Integer = 0 To n - 1
            ' The array is read as packed pointer-sized entries, i times IntPtr.Size bytes in.
            Dim w As IntPtr = Marshal.ReadIntPtr(children, i * IntPtr.Size), name As IntPtr
            If XFetchName(dpy, w, name) <> 0 AndAlso Marshal.PtrToStringAnsi(name) = title Then Return w
            w = FindWindow(dpy, title, w)
            If w <> IntPtr.Zero Then Return w
        Next
        ' Zero when nothing matches, which callers test while polling.
        Return IntPtr.Zero
    End Function

    <DllImport("libX11.so.6")> Private Shared Function XRaiseWindow(ByVal dpy As IntPtr, ByVal w As IntPtr) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XGetGeometry(ByVal dpy As IntPtr, ByVal d As IntPtr, ByRef root As IntPtr, ByRef x As Integer, ByRef y As Integer, ByRef width As Integer, ByRef height As Integer, ByRef border As Integer, ByRef depth As Integer) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XTranslateCoordinates(ByVal dpy As IntPtr, ByVal src As IntPtr, ByVal dest As IntPtr, ByVal x As Integer, ByVal y As Integer, ByRef destX As Integer, ByRef destY As Integer, ByRef child As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' The top-left of the screen, where the program's window opens. Given the window, it is raised
    ''' and taken again until no other window (the C# test project's, on the same screen) lies over it.
    ''' </summary>
    Private Shared Function Shot(Optional ByVal dpy As IntPtr = Nothing, Optional ByVal w As IntPtr = Nothing) As Bitmap
        ' Up to 10 captures; when a window is given, each attempt raises it and waits 300 ms for
        ' the screen to redraw before capturing.
        For attempt As Integer = 1 To 10
            If w <> IntPtr.Zero Then
                XRaiseWindow(dpy, w)
                XFlush(dpy)
                Threading.Thread.Sleep(300)
            End If
            ' Only a 640x480 area at the screen origin is captured, so pixel counts see only the
            ' part of the window inside it.
            Dim b As New Bitmap(640, 480)
            Using g As Graphics = Graphics.FromImage(b)
                g.CopyFromScreen(0, 0, 0, 0, b.Size)
            End Using
            ' With no window, the first capture is returned; otherwise a capture is kept once
            ' nothing covers the window, and the tenth is kept even if covered, so a bitmap is
            ' always returned.
            If w = IntPtr.Zero OrElse attempt = 10 OrElse Not Covered(dpy, w) Then Return b
            b.Dispose()
        Next
    End Function

    Private Shared Function Covered(ByVal dpy As IntPtr, ByVal w As IntPtr) As Boolean
        Dim root, child As IntPtr, x, y, width, height, border, depth, dx, dy As Integer
        ' Samples the window's rectangle every 10 pixels, clipped to the captured 640x480 area.
        XGetGeometry(dpy, w, root, x, y, width, height, border, depth)
        For px As Integer = x To Math.Min(x + width, 640) - 1 Step 10
            For py As Integer = y To Math.Min(y + height, 480) - 1 Step 10
                ' Translating from root to root puts in child the root's child window under the
                ' point; any point where that is not w counts as covered.
                XTranslateCoordinates(dpy, root, root, px, py, dx, dy, child)
                If child <> w Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Exact ARGB match, pixel by pixel; the function's own name serves as the running total,
    ''' starting at 0.
    ''' </summary>
    Private Shared Function Count(ByVal b As Bitmap, ByVal c As Color) As Integer
        For x As Integer = 0 To b.Width - 1
            For y As Integer = 0 To b.Height - 1
                If b.GetPixel(x, y).ToArgb() = c.ToArgb() Then Count += 1
            Next
        Next
    End Function

    <Fact>
    Public Sub DrawsLevelsWaveAndSpectrumOfTheInputUntilClosed()
        Dim exe As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(AudioInTestTests).Assembly.Location), "AudioInTest.exe")
        Dim start As New ProcessStartInfo("mono", """" & exe & """")
        start.UseShellExecute = False
        ' The child's wave-in input is set to a 1000 Hz tone through this variable.
        start.EnvironmentVariables("WINMM_WAVEIN") = "tone:1000"
        Dim dpy As IntPtr = XOpenDisplay(IntPtr.Zero)
        Using p As Process = Process.Start(start)
            Try
                Dim w As IntPtr
                ' Polls up to about 10 s until the window exists and yellow appears on an unraised
                ' capture, showing the program has begun drawing.
                For i As Integer = 1 To 50
                    Threading.Thread.Sleep(200)
                    w = FindWindow(dpy, "AudioInDLL - Tester")
                    If w <> IntPtr.Zero AndAlso Count(Shot(), Color.Yellow) > 0 Then Exit For
                Next
                Dim b As Bitmap = Shot(dpy, w)
                ' These thresholds only show that white and orange drawing is present, not its
                ' shape.
                Assert.True(Count(b, Color.White) > 50)
                Assert.True(Count(b, Color.FromArgb(255, 155, 0)) > 100)
                ' The spectrum's peak stands 2 pixels a bin from its start (where its line rises from the
                ' corner): 1000 Hz is bin 23 of 1024 at 44100 Hz.
                Dim left As Integer = b.Width, peak As New Point(0, b.Height)
                ' Columns are scanned left to right, so left ends as the first cyan column; peak
                ' is the highest cyan pixel to its right, and the strict comparison keeps the
                ' leftmost on ties.
                For x As Integer = 0 To b.Width - 1
                    For y As Integer = 0 To b.Height - 1
                        If b.GetPixel(x, y).ToArgb() <> Color.Cyan.ToArgb() Then Continue For
                        left = Math.Min(left, x)
                        If x > left AndAlso y < peak.Y Then peak = New Point(x, y)
                    Next
                Next
                ' 1000 / (44100 / 1024) is about 23.2 bins, or 46 px at 2 px a bin; the range
                ' allows one bin either way.
                Assert.InRange(peak.X - left, 43, 49)
                ' After the resize, and with the window raised again by Shot, more than 300 yellow
                ' pixels must still be seen.
                XResizeWindow(dpy, w, 500, 400)
                XFlush(dpy)
                Threading.Thread.Sleep(500)
                Assert.True(Count(Shot(dpy, w), Color.Yellow) > 300)
                Dim closeMessage As New XClientMessageEvent With {.type = 33, .window = w, .format = 32,
                    .messageType = XInternAtom(dpy, "WM_PROTOCOLS", False), .data0 = XInternAtom(dpy, "WM_DELETE_WINDOW", False)}
                XSendEvent(dpy, w, False, IntPtr.Zero, closeMessage)
                XFlush(dpy)
                Assert.True(p.WaitForExit(5000))
                ' Closing through the window manager must end the process with exit code 0 within
                ' 5 s.
                Assert.Equal(0, p.ExitCode)
            Finally
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
    End Sub

End Class
