Imports System.IO
Imports System.Reflection

Public Class ScrollMatchTests

    ''' <summary>035 shares its names with 058 (WindowsApplication1.Form1), so it is reached by reflection.</summary>
    Private Shared Function NewForm035() As Form
        ' The 035 build is loaded from its own output folder through a path relative to the test's
        ' base directory. The test therefore depends on the repository's folder layout and on 035
        ' having been built first.
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../035_WindowsApplication1/src/bin/Debug/net48/WindowsApplication1_035.exe")
        Return CType(Activator.CreateInstance(Assembly.LoadFrom(exe).GetType("WindowsApplication1.Form1")), Form)
    End Function

    <Fact>
    Public Sub ScrollingEitherBoxBringsTheOtherToTheSamePosition()
        Dim f As Form = NewForm035()
        f.Show()
        Try
            Dim left As RichTextBox = CType(GetMember(f, "RichTextBox1"), RichTextBox)
            Dim right As RichTextBox = CType(GetMember(f, "RichTextBox2"), RichTextBox)
            ' The box's scroll bar is reached through the framework's private vscroll field of
            ' TextBoxBase. Setting its Value moves the view as a drag would: at 200, the first
            ' character sits 199 pixels above the top.
            Dim bar As ScrollBar = CType(GetType(TextBoxBase).GetField("vscroll", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(left), ScrollBar)
            bar.Value = 200                                          ' the left scroll bar dragged
            Assert.Equal(-199, left.GetPositionFromCharIndex(0).Y)
            Assert.Equal(-199, right.GetPositionFromCharIndex(0).Y)

            ' The wheel delta of −120 goes in the high word of wParam. One notch moves one line,
            ' so both boxes end one font height further up.
            Run(right, "WndProc", Message.Create(right.Handle, &H20A, New IntPtr(-120 << 16), IntPtr.Zero))   ' a wheel notch down
            Dim y As Integer = -199 - right.Font.Height
            Assert.Equal(y, right.GetPositionFromCharIndex(0).Y)
            Assert.Equal(y, left.GetPositionFromCharIndex(0).Y)
        Finally
            f.Close()
        End Try
    End Sub

End Class
