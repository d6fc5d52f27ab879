Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.EfectosTrans.frmEfectos
        End Sub

    End Class

End Namespace
