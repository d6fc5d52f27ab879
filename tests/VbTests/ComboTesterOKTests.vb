Imports System.Reflection

Public Class ComboTesterOKTests

    ''' <summary>
    ''' Public and non-public members are both searched, as the form's controls and handlers are
    ''' reached through either.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    <Fact>
    Public Sub DropDownRefillsTheListKeepsTheChoiceAndDrawsItemsInTheirColours()
        Using form As New ComboTesterOK.Form1()
            Dim combo As CustomControlsLib.MyComboBox = CType(GetType(ComboTesterOK.Form1).GetProperty("ComboBox1", Flags).GetValue(form, Nothing), CustomControlsLib.MyComboBox)
            ' Choosing index 0 first shows that the DropDown handler refills the list to 6 items
            ' and keeps that choice, whose text is 111111.
            combo.SelectedIndex = 0
            GetType(ComboTesterOK.Form1).GetMethod("ComboBox_VideoInputDevice_DropDown", Flags).Invoke(form, {combo, EventArgs.Empty})
            Assert.Equal(6, combo.Items.Count)
            Assert.Equal("111111", combo.Text)
            Dim onDrawItem As MethodInfo = GetType(CustomControlsLib.MyComboBox).GetMethod("OnDrawItem", Flags)
            Using bmp As New Bitmap(200, 20), g As Graphics = Graphics.FromImage(bmp)
                ' OnDrawItem is called directly for item 4 selected and item 1 unselected; pixel
                ' (1,1) of the 200x20 rectangle shows the background each one paints.
                onDrawItem.Invoke(combo, {New DrawItemEventArgs(g, combo.Font, New Rectangle(0, 0, 200, 20), 4, DrawItemState.Selected)})
                Assert.Equal(Color.Moccasin.ToArgb(), bmp.GetPixel(1, 1).ToArgb())
                onDrawItem.Invoke(combo, {New DrawItemEventArgs(g, combo.Font, New Rectangle(0, 0, 200, 20), 1, DrawItemState.None)})
                Assert.Equal(Color.Cornsilk.ToArgb(), bmp.GetPixel(1, 1).ToArgb())
            End Using
        End Using
    End Sub

End Class
