''' <summary>
''' Logs clicks and selection changes from two control arrays into ListBox1, newest at the top,
''' naming the sender and the index GetIndex reports for it. On load, every combo box gets the same
''' five items and selects the one at its own array index, with RaiseEvents cleared so this setup is
''' not logged.
''' </summary>
Public Class Form2
    ''' <summary>
    ''' When False, both handlers return at once without logging anything.
    ''' </summary>
    Private RaiseEvents As Boolean = True

    Private Sub ButtonArray1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonArray1.Click
        If Not RaiseEvents Then Return
        If TypeOf sender Is Button Then
            Dim btn As Button = CType(sender, Button)
            ' Inserting at position 0 keeps the newest entry at the top of the list.
            ListBox1.Items.Insert(0, String.Format("ButtonArray1 Event Handled, Index = {0}, Name = {1}", Me.ButtonArray1.GetIndex(btn), btn.Name))
        End If
    End Sub

    Private Sub ComboBoxArray1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxArray1.SelectedIndexChanged
        If Not RaiseEvents Then Return
        If TypeOf sender Is ComboBox Then
            Dim cbo As ComboBox = CType(sender, ComboBox)
            ListBox1.Items.Insert(0, String.Format("ComboBoxArray1 Event Handled, Index = {0}, Name = {1}, Value = {2}", Me.ComboBoxArray1.GetIndex(cbo), cbo.Name, cbo.Text))
        End If
    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim itemList() As String = New String() {"First", "Second", "Third", "Fourth", "Fifth"}
        ' Setting SelectedIndex below fires SelectedIndexChanged, so the flag is cleared first.
        RaiseEvents = False
        For Each cbo As ComboBox In Me.ComboBoxArray1
            cbo.Items.AddRange(itemList)
            ' For example, the combo box at index 2 shows "Third"; an index of 5 or more is
            ' outside the five items and raises an out-of-range error.
            cbo.SelectedIndex = Me.ComboBoxArray1.GetIndex(cbo)
        Next
        RaiseEvents = True
    End Sub
End Class
