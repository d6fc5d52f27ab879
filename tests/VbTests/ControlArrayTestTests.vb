''' <summary>
''' Shows ControlArrayTest's Form2 and checks that a button click and a combo selection each reach a
''' shared array handler, which writes the control's index, name and value into ListBox1 with the
''' newest entry at the top.
''' </summary>
Public Class ControlArrayTestTests

    <Fact>
    Public Sub ButtonsAndCombosLogThroughTheirArrays()
        Dim f As New ControlArrayTest.Form2()
        f.Show()
        Try
            Dim log As ListBox = CType(f.Controls("ListBox1"), ListBox)
            Assert.Equal(0, log.Items.Count)
            Assert.Equal("Third", f.Controls("ComboBox2").Text)
            ' PerformClick goes through the button's own click event, so the shared handler runs
            ' as it would for a user.
            CType(f.Controls("Button3"), Button).PerformClick()
            Assert.Equal("ButtonArray1 Event Handled, Index = 3, Name = Button3", log.Items(0))
            CType(f.Controls("ComboBox1"), ComboBox).SelectedIndex = 4
            ' The newest entry goes to the top, so the combo's line is first and the button's line
            ' is now second.
            Assert.Equal("ComboBoxArray1 Event Handled, Index = 1, Name = ComboBox1, Value = Fifth", log.Items(0))
            Assert.Equal(2, log.Items.Count)
        Finally
            f.Close()
        End Try
    End Sub

End Class
