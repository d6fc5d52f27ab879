' Handles the custom buttons' ClickButtonArea events: one button toggles between a green "On"
' state and a red "Off" state, and the other closes the form.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub MyButtonON_ClickButtonArea(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyButtonON.ClickButtonArea
        With MyButtonON
            ' The caption is the only toggle state, so any text other than exactly "On" counts as
            ' off and switches to "On".
            If .Text = "On" Then
                .ColorFillSolid = Color.Red
                .Text = "Off"
            Else
                .ColorFillSolid = Color.Green
                .Text = "On"
            End If
        End With
    End Sub

    Private Sub MyButtonGDExit_ClickButtonArea(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyButtonGDExit.ClickButtonArea

        Me.Close()

    End Sub

End Class
