''' <summary>
''' On load, sets each of the form's two text boxes as the other's scroll partner, so scrolling
''' either one also scrolls the other.
''' </summary>
Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RichTextBox1.scrollMatchedControl = RichTextBox2
        RichTextBox2.scrollMatchedControl = RichTextBox1
    End Sub
End Class
