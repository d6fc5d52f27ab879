''' <summary>
''' Demonstrates several DropDownPanel controls by having the controls inside each panel update that
''' panel's caption, image or open state. Many handlers serve several controls through their Handles
''' clauses and read sender late-bound (sender.name, sender.image, sender.text), so they rely on
''' Option Strict being off and on each sender having those members. Handlers that complete a choice
''' call CloseDropDown so the panel folds back afterwards. Picture and shape choices set
''' GraphicImage, and clearing the image restores the prompt text that the third panel also shows
''' when it opens with no picture.
''' </summary>
Public Class Form1

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click, Button3.Click
        ' The clicked button's name goes straight into the caption, for example "Button2 Clicked".
        DropDownPanel1.Text = sender.name & " Clicked"

    End Sub

    Private Sub MonthCalendar1_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        DropDownPanel2.Text = MonthCalendar1.SelectionStart.ToShortDateString
    End Sub

    Private Sub DropDownPanel3_DropDown(ByVal sender As Object, ByVal IsOpen As Boolean) Handles DropDownPanel3.DropDown
        ' The prompt is set only when the panel opens with no picture, so the name of a chosen
        ' picture is not overwritten.
        If IsOpen And DropDownPanel3.GraphicImage Is Nothing Then
            DropDownPanel3.Text = "Click the Picture to select"
        End If

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Evolution.Click, Jack.Click
        DropDownPanel3.Text = sender.Name
        ' The clicked PictureBox's own image is shown on the panel, and its Name becomes the
        ' caption.
        DropDownPanel3.GraphicImage = sender.image
    End Sub

    Private Sub butClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClear.Click
        DropDownPanel3.GraphicImage = Nothing
        DropDownPanel3.Text = "Click the Picture to select"
        DropDownPanel3.CloseDropDown()
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click, RadioButton2.Click, RadioButton3.Click, RadioButton4.Click, RadioButton5.Click
        Dim DGRO As New System.Windows.Forms.DataGridViewRow
        DGRO.CreateCells(DataGridView1)
        ' The + operator binds tighter than &, so with two existing rows this reads "Row #3".
        DGRO.Cells(0).Value = "Row #" & DataGridView1.Rows.Count + 1
        DGRO.Cells(1).Value = sender.Name
        ' For example, "RadioButton3" becomes "RB-3".
        DGRO.Cells(2).Value = sender.Name.Replace("RadioButton", "RB-")
        DataGridView1.Rows.Add(DGRO)
        DropDownPanel4.CloseDropDown()
    End Sub

    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged

        DropDownPanel5.Text = CheckedListBox1.CheckedItems.Count & " Checked"
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

        DropDownPanel9.Text = e.Node.Text
    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.Click, RadioButton7.Click, RadioButton8.Click
        DropDownPanel10.Text = sender.text
        Dim BM As New Bitmap(30, 20)
        Dim G As Graphics = Graphics.FromImage(BM)
        ' The shape is inset 3 pixels inside the 30x20 bitmap so the pen outline fits.
        Dim RR As Rectangle = New Rectangle(3, 3, 24, 13)
        ' Any text other than these three cases leaves the current image unchanged.
        Select Case sender.text
            Case "None"
                DropDownPanel10.GraphicImage = Nothing
            Case "Ellipse"
                G.FillEllipse(Brushes.Gold, RR)
                G.DrawEllipse(Pens.Blue, RR)
                ' A clone is assigned because BM is disposed below, so the panel keeps its own
                ' copy.
                DropDownPanel10.GraphicImage = BM.Clone
            Case "Rectangle"
                G.FillRectangle(Brushes.Gold, RR)
                G.DrawRectangle(Pens.Blue, RR)
                DropDownPanel10.GraphicImage = BM.Clone
        End Select
        BM.Dispose()
        G.Dispose()
        DropDownPanel10.CloseDropDown()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click, Button6.Click, Button8.Click, Button9.Click, Button10.Click
        DropDownPanel11.Text = sender.Text

    End Sub

    Private Sub butResize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butResize.Click
        ' The dialog is modal, so this handler waits until Form2 closes.
        Form2.ShowDialog()
    End Sub

    Private Sub DropDownPanel4_DropDown(ByVal sender As Object, ByVal IsOpen As Boolean)

    End Sub
End Class
