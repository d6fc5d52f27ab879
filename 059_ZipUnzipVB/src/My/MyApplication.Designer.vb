Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ZipUnzip_VB.Form_Test
        End Sub

    End Class

End Namespace
