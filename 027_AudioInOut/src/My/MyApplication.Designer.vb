Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Audio_InOut.Audio_InOut
        End Sub

    End Class

End Namespace
