Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.DistanceCalculator.DistanceCalc
        End Sub

    End Class

End Namespace
