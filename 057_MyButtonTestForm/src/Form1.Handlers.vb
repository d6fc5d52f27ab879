' Handles clicks from the form's custom buttons and two checkboxes: one button toggles its own
' caption and fill color, one closes the form, five move the label lblMove, and the checkboxes
' enable or disable groups of buttons. The move handlers share lblMove's Location as their only
' state; each click reads it, shifts one axis by 4 pixels, clamps the result and writes it back.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub MyButtonON_ClickButtonArea(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyButtonON.ClickButtonArea
        With MyButtonON
            ' The toggle is keyed on the caption text, so any caption other than "On" switches the
            ' button to green "On".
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
        Close()
    End Sub

    Private Sub MyButtonMoveUp_ClickButtonArea(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyButtonMoveUp.ClickButtonArea
        Dim YLoc As Integer
        YLoc = lblMove.Location.Y - 4
        ' Clamping at 0 stops the label from moving past the top edge.
        If YLoc < 0 Then YLoc = 0
        lblMove.Location = New Size(lblMove.Location.X, YLoc)
    End Sub

    Private Sub MyButtonMoveDn_ClickButtonArea(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyButtonMoveDn.ClickButtonArea
        Dim YLoc As Integer
        YLoc = lblMove.Location.Y + 4
        ' Keeps the label's bottom edge within 100 pixels; for example, with height 20 and Y at
        ' 78, the new value 82 is clamped to 80.
        If YLoc > 100 - lblMove.Height Then YLoc = 100 - lblMove.Height
        lblMove.Location = New Size(lblMove.Location.X, YLoc)
    End Sub

    Private Sub MyButtonMoveRight_ClickButtonArea(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyButtonMoveRight.ClickButtonArea
        Dim XLoc As Integer
        XLoc = lblMove.Location.X + 4
        ' Same bound as moving down, applied to the right edge using the label's width.
        If XLoc > 100 - lblMove.Width Then XLoc = 100 - lblMove.Width
        lblMove.Location = New Size(XLoc, lblMove.Location.Y)
    End Sub

    Private Sub MyButtonMoveLeft_ClickButtonArea(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyButtonMoveLeft.ClickButtonArea
        Dim XLoc As Integer
        XLoc = lblMove.Location.X - 4
        If XLoc < 0 Then XLoc = 0
        lblMove.Location = New Size(XLoc, lblMove.Location.Y)
    End Sub

    Private Sub MyButtonMoveCenter_ClickButtonArea(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyButtonMoveCenter.ClickButtonArea
        ' Centers within a 100 by 92 area; CInt rounds halves to even, so width 29 gives 71 / 2 =
        ' 35.5, which becomes X = 36.
        lblMove.Location = New Size(CInt((100 - lblMove.Width) / 2), CInt((92 - lblMove.Height) / 2))
    End Sub

    Private Sub chkEnabledExamples_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnabledExamples.CheckedChanged
        ' All seven example buttons follow the checkbox, including the exit button, so unchecking
        ' it also disables closing through that button.
        MyButtonBB.Enabled = chkEnabledExamples.Checked
        MyButtonBob.Enabled = chkEnabledExamples.Checked
        MyButtonBubble.Enabled = chkEnabledExamples.Checked
        MyButtonDuhMan.Enabled = chkEnabledExamples.Checked
        MyButtonJack.Enabled = chkEnabledExamples.Checked
        MyButtonHHG.Enabled = chkEnabledExamples.Checked
        MyButtonGDExit.Enabled = chkEnabledExamples.Checked
    End Sub

    Private Sub chkPanelBack_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPanelBack.CheckedChanged
        MyButtonOverPanel1.Enabled = chkPanelBack.Checked
        MyButtonOverPanel2.Enabled = chkPanelBack.Checked
        MyButtonOverPanel3.Enabled = chkPanelBack.Checked
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
