Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ControlArrayTest.Form2
        End Sub

    End Class

End Namespace
