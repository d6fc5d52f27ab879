Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.WaveInOut_VBNet.Form1
        End Sub

    End Class

End Namespace
