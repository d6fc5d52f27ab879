''' <summary>
''' When the form loads, it selects index 1, the second entry counting from zero, in each of the six
''' combo boxes.
''' </summary>
Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MyComboBox1.SelectedIndex = 1
        Me.MyComboBox2.SelectedIndex = 1
        Me.MyComboBox3.SelectedIndex = 1
        Me.ComboBox1.SelectedIndex = 1
        Me.ComboBox2.SelectedIndex = 1
        Me.ComboBox3.SelectedIndex = 1
    End Sub
End Class
