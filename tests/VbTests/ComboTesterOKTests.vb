Public Class ComboTesterOKTests

    <Fact>
    Public Sub DropDownRefillsTheListAndReselectsItem4DrawnInItsColours()
        Using form As New ComboTesterOK.Form1()
            Dim combo As CustomControlsLib.MyComboBox = CType(Reach.GetMember(form, "ComboBox1"), CustomControlsLib.MyComboBox)
            combo.SelectedIndex = 0
            Reach.Click(form, "ComboBox_VideoInputDevice_DropDown")
            Assert.Equal(6, combo.Items.Count)
            Assert.Equal("555555555555555", combo.Text)
            Using bmp As New Bitmap(200, 20), g As Graphics = Graphics.FromImage(bmp)
                Dim draw As New DrawItemEventArgs(g, combo.Font, New Rectangle(0, 0, 200, 20), 4, DrawItemState.Selected)
                Reach.Run(combo, "OnDrawItem", draw)
                Assert.Equal(Color.Moccasin.ToArgb(), bmp.GetPixel(1, 1).ToArgb())
                draw = New DrawItemEventArgs(g, combo.Font, New Rectangle(0, 0, 200, 20), 1, DrawItemState.None)
                Reach.Run(combo, "OnDrawItem", draw)
                Assert.Equal(Color.Cornsilk.ToArgb(), bmp.GetPixel(1, 1).ToArgb())
            End Using
        End Using
    End Sub

End Class
