' Reacts to clicks on custom buttons and to two checkboxes on a test form. One button toggles its
' own fill colour and caption, one closes the form, and five either nudge lblMove by 4 pixels or
' centre it. Each move handler reads the label's current location, computes one new coordinate,
' clamps it, and writes back a new location. The checkboxes enable or disable groups of buttons.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub CButtonON_ClickButtonArea(ByVal Sender As Object, ByVal e As System.EventArgs) Handles CButtonON.ClickButtonArea
        With CButtonON
            ' The caption doubles as the toggle state, so any text other than "On" falls into the
            ' Else branch and becomes green "On".
            If .Text = "On" Then
                .ColorFillSolid = Color.Red
                .Text = "Off"
            Else
                .ColorFillSolid = Color.Green
                .Text = "On"
            End If
        End With
    End Sub

    Private Sub CButtonGDExit_ClickButtonArea(ByVal Sender As Object, ByVal e As System.EventArgs) Handles CButtonGDExit.ClickButtonArea
        Me.Close()
    End Sub

    Private Sub CButtonMoveUp_ClickButtonArea(ByVal Sender As Object, ByVal e As System.EventArgs) Handles CButtonMoveUp.ClickButtonArea
        Dim i As Integer = lblMove.Location.Y - 4
        ' Clamping at 0 stops the label from leaving the top edge; for example, Y=2 gives -2,
        ' which is reset to 0.
        If i < 0 Then i = 0
        lblMove.Location = New Size(lblMove.Location.X, i)
    End Sub

    Private Sub CButtonMoveDn_ClickButtonArea(ByVal Sender As Object, ByVal e As System.EventArgs) Handles CButtonMoveDn.ClickButtonArea
        Dim i As Integer = lblMove.Location.Y + 4
        ' The limit keeps the label's bottom edge within 100; for example, Height 20 at Y=78 gives
        ' 82, which is clamped to 80.
        If i > (100 - lblMove.Height) Then i = 100 - lblMove.Height
        lblMove.Location = New Size(lblMove.Location.X, i)
    End Sub

    Private Sub CButtonMoveRight_ClickButtonArea(ByVal Sender As Object, ByVal e As System.EventArgs) Handles CButtonMoveRight.ClickButtonArea
        Dim i As Integer = lblMove.Location.X + 4
        ' The same limit applies horizontally using Width; for example, Width 30 at X=68 gives 72,
        ' which is clamped to 70.
        If i > (100 - lblMove.Width) Then i = 100 - lblMove.Width
        lblMove.Location = New Size(i, lblMove.Location.Y)
    End Sub

    Private Sub CButtonMoveLeft_ClickButtonArea(ByVal Sender As Object, ByVal e As System.EventArgs) Handles CButtonMoveLeft.ClickButtonArea
        Dim i As Integer = lblMove.Location.X - 4
        If i < 0 Then i = 0
        lblMove.Location = New Size(i, lblMove.Location.Y)
    End Sub

    Private Sub CButtonMoveCenter_ClickButtonArea(ByVal Sender As Object, ByVal e As System.EventArgs) Handles CButtonMoveCenter.ClickButtonArea
        ' The label is centred in a 100 by 92 area; for example, Width 30 and Height 20 give (35,
        ' 36), and CInt rounds halves to even, so 34.5 becomes 34.
        lblMove.Location = New Size(CInt((100 - lblMove.Width) / 2), CInt((92 - lblMove.Height) / 2))
    End Sub

    Private Sub chkEnabledExamples_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnabledExamples.CheckedChanged
        ' The exit button is in this group too, so unchecking the box also disables closing the
        ' form by that button.
        CButtonBB.Enabled = chkEnabledExamples.Checked
        CButtonBob.Enabled = chkEnabledExamples.Checked
        CButtonBubble.Enabled = chkEnabledExamples.Checked
        CButtonDuhMan.Enabled = chkEnabledExamples.Checked
        CButtonJack.Enabled = chkEnabledExamples.Checked
        CButtonHHG.Enabled = chkEnabledExamples.Checked
        CButtonGDExit.Enabled = chkEnabledExamples.Checked
    End Sub

    Private Sub chkPanelBack_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPanelBack.CheckedChanged
        CButtonOverPanel1.Enabled = chkPanelBack.Checked
        CButtonOverPanel2.Enabled = chkPanelBack.Checked
        CButtonOverPanel3.Enabled = chkPanelBack.Checked
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
