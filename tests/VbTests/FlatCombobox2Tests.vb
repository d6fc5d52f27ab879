''' <summary>
''' Shows the form, sets the combo's ButtonColor to lime, then reads the screen: a pixel 14 from the
''' right edge must be lime, while a pixel near the top-left keeps the window colour.
''' </summary>
Public Class FlatCombobox2Tests

    <Fact>
    Public Sub FlatComboPaintsItsButtonInButtonColor()
        Dim f As New FlatCombobox2.Form1()
        f.Show()
        Try
            Dim combo As FlatCombobox2.FlatCombo = CType(GetMember(f, "FlatCombo2"), FlatCombobox2.FlatCombo)
            combo.ButtonColor = Color.Lime
            Assert.Equal(Color.Lime.ToArgb(), ScreenPixel(combo, combo.Width - 14, 4).ToArgb())
            Assert.Equal(SystemColors.Window.ToArgb(), ScreenPixel(combo, 2, 2).ToArgb())
        Finally
            f.Close()
        End Try
    End Sub

End Class
