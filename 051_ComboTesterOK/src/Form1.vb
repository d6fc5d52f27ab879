' A form fills one combo box with six fixed strings when it loads and again each time its list
' drops down, keeping the user's choice across each refill.
Option Explicit On
Option Strict On
Option Infer Off

Public Class Form1

    Private Sub Form_Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Fill_TestCombo()
    End Sub

    Private Sub ComboBox_VideoInputDevice_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.DropDown
        ' The index is saved before refilling because clearing and refilling replace the
        ' selection.
        Dim previousIndex As Integer = ComboBox1.SelectedIndex
        Fill_TestCombo()
        ' An index of -1 means nothing was selected, so the fill's own selection stays.
        If previousIndex >= 0 Then ComboBox1.SelectedIndex = previousIndex
    End Sub

    Private Sub Fill_TestCombo()
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("111111")
        ComboBox1.Items.Add("22222222")
        ComboBox1.Items.Add("33333333333")
        ComboBox1.Items.Add("4444444444444")
        ComboBox1.Items.Add("555555555555555")
        ComboBox1.Items.Add("66666666666666666")
        ' Index 4 needs at least five items; every fill reselects "555555555555555" before the
        ' drop-down handler restores the user's choice.
        ComboBox1.SelectedIndex = 4
    End Sub
End Class
