Imports System.Reflection

''' <summary>
''' Reaches the private fields, WithEvents controls and handlers of a part's forms, so tests can drive
''' the same code a click would.
''' </summary>
Friend Module Reach

    Friend Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    Function GetMember(ByVal target As Object, ByVal name As String) As Object
        Dim t As Type = target.GetType()
        Do While t IsNot Nothing
            Dim p As PropertyInfo = t.GetProperty(name, Flags Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return p.GetValue(target, Nothing)
            Dim f As FieldInfo = t.GetField(name, Flags Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return f.GetValue(target)
            t = t.BaseType
        Loop
        Throw New MissingMemberException(target.GetType().Name, name)
    End Function

    Sub SetMember(ByVal target As Object, ByVal name As String, ByVal value As Object)
        Dim t As Type = target.GetType()
        Do While t IsNot Nothing
            Dim f As FieldInfo = t.GetField(name, Flags Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then f.SetValue(target, value) : Return
            t = t.BaseType
        Loop
        Throw New MissingMemberException(target.GetType().Name, name)
    End Sub

    Function Run(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    ''' <summary>Calls a control's event handler as a click on it would.</summary>
    Sub Click(ByVal target As Object, ByVal handler As String)
        Run(target, handler, target, EventArgs.Empty)
    End Sub

    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Function XRaiseWindow(ByVal dpy As IntPtr, ByVal w As IntPtr) As Integer
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Function XTranslateCoordinates(ByVal dpy As IntPtr, ByVal src As IntPtr, ByVal dest As IntPtr, ByVal x As Integer, ByVal y As Integer, ByRef destX As Integer, ByRef destY As Integer, ByRef child As IntPtr) As Boolean
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Function XCloseDisplay(ByVal dpy As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Reads one pixel of what a control shows on the screen, after pending paints ran. The other test
    ''' project's windows open on the same screen: the control's window is raised, and read again until
    ''' it is the top one at that point when read.
    ''' </summary>
    Function ScreenPixel(ByVal ctrl As Control, ByVal x As Integer, ByVal y As Integer) As Color
        Dim at As Point = ctrl.PointToScreen(New Point(x, y))
        Dim dpy As IntPtr = AudioInTestTests.XOpenDisplay(IntPtr.Zero)
        Dim top As IntPtr = ctrl.FindForm().Handle, root, parent, children, child As IntPtr, n, dx, dy As Integer
        Do
            AudioInTestTests.XQueryTree(dpy, top, root, parent, children, n)
            If parent = root Then Exit Do
            top = parent
        Loop
        Try
            For attempt As Integer = 1 To 10
                XRaiseWindow(dpy, top)
                AudioInTestTests.XFlush(dpy)
                For i As Integer = 1 To 20
                    Application.DoEvents()
                    Threading.Thread.Sleep(10)
                Next
                Using shot As New Bitmap(1, 1)
                    Using g As Graphics = Graphics.FromImage(shot)
                        g.CopyFromScreen(at, Point.Empty, New Size(1, 1))
                    End Using
                    XTranslateCoordinates(dpy, root, root, at.X, at.Y, dx, dy, child)
                    If child = top OrElse attempt = 10 Then Return shot.GetPixel(0, 0)
                End Using
            Next
        Finally
            XCloseDisplay(dpy)
        End Try
    End Function

    ''' <summary>Reads one pixel of what a control paints, drawn into a bitmap of its own.</summary>
    Function PaintedPixel(ByVal ctrl As Control, ByVal x As Integer, ByVal y As Integer) As Color
        Using shot As New Bitmap(ctrl.Width, ctrl.Height)
            ctrl.DrawToBitmap(shot, New Rectangle(Point.Empty, ctrl.Size))
            Return shot.GetPixel(x, y)
        End Using
    End Function

    ''' <summary>Lets the form's timers and messages run until the condition holds (at most 10 s).</summary>
    Sub PumpUntil(ByVal condition As Func(Of Boolean))
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until condition() OrElse sw.ElapsedMilliseconds > 10000
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>
    ''' Runs an action that shows modal boxes (MsgBox, dialogs), closing each as it opens; returns
    ''' their messages (a message box's text, else the window's title). A box that holds the button
    ''' answer is answered with that button instead.
    ''' </summary>
    Function AnswerMessages(ByVal action As Action, Optional ByVal answer As Button = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim t As New Timer With {.Interval = 20}
        AddHandler t.Tick, Sub()
                               Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                               If box Is Nothing Then Return
                               If answer IsNot Nothing AndAlso answer.FindForm() Is box Then answer.PerformClick() : Return
                               Dim message As FieldInfo = box.GetType().GetField("msgbox_text", Flags)
                               texts.Add(If(message IsNot Nothing, CStr(message.GetValue(box)), box.Text))
                               box.Close()
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Dispose()
        End Try
        Return texts
    End Function

End Module
