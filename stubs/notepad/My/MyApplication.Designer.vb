Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New Global.notepad.Notepad()
        End Sub

    End Class

End Namespace
