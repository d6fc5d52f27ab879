Imports System.Reflection

''' <summary>
''' Base of test classes that drive a part's form: reaches its private fields, controls and handlers
''' by reflection, so a test runs the code a click would.
''' </summary>
Public MustInherit Class FormMembers

    Protected Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    Protected Shared Function GetMember(ByVal target As Object, ByVal name As String) As Object
        Dim t As Type = target.GetType()
        Dim p As PropertyInfo = t.GetProperty(name, Flags)
        If p IsNot Nothing Then Return p.GetValue(target, Nothing)
        Return t.GetField(name, Flags).GetValue(target)
    End Function

    Protected Shared Function Run(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    ''' <summary>Calls a form's handler as a click would.</summary>
    Protected Shared Sub Click(ByVal target As Object, ByVal handler As String)
        Run(target, handler, target, EventArgs.Empty)
    End Sub

    ''' <summary>Lets the form's timers and messages run until the condition holds (at most 10 s).</summary>
    Protected Shared Sub PumpUntil(ByVal condition As Func(Of Boolean))
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until condition() OrElse sw.ElapsedMilliseconds > 10000
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>
    ''' Runs an action that shows modal boxes (MsgBox, dialogs), closing each as it opens; returns
    ''' their messages (a message box's text, else the window's title).
    ''' </summary>
    Protected Shared Function AnswerMessages(ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim t As New Timer With {.Interval = 20}
        AddHandler t.Tick, Sub()
                               Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                               If box Is Nothing Then Return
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

End Class
