Imports CustomControlsLib

Public Class ButtonTestFormsTests

    ''' <summary>On/Off, the move pad, Center, the two Enabled boxes and Exit of 057 (018 is the same form).</summary>
    Private Shared Sub RunTheJobs(ByVal form As Form, ByVal prefix As String)
        form.Show()
        Dim onOff As MyButton = Field(Of MyButton)(form, prefix & "ON")
        ' A pixel 6 px in at mid-height shows the button's fill colour.
        Assert.Equal(Color.LimeGreen.ToArgb(), Pixel(onOff, 6, onOff.Height \ 2).ToArgb())
        ClickShape(onOff)
        Assert.Equal("Off", onOff.Text)
        Assert.Equal(Color.Red.ToArgb(), Pixel(onOff, 6, onOff.Height \ 2).ToArgb())
        ClickShape(onOff)
        Assert.Equal("On", onOff.Text)

        Dim lbl As Label = Field(Of Label)(form, "lblMove")
        Dim x As Integer = lbl.Left
        ClickShape(Field(Of MyButton)(form, prefix & "MoveRight"))
        ' Each MoveRight click moves the label 4 px.
        Assert.Equal(x + 4, lbl.Left)
        ' 30 clicks are enough to reach the bottom, where the label stops with its bottom edge at
        ' 100.
        For i As Integer = 1 To 30
            ClickShape(Field(Of MyButton)(form, prefix & "MoveDn"))
        Next
        Assert.Equal(100 - lbl.Height, lbl.Top)
        ClickShape(Field(Of MyButton)(form, prefix & "MoveCenter"))
        ' Centred in a 100 by 92 area; CInt rounds halves to even, so a width of 35 gives (100 -
        ' 35) / 2 = 32.5, which becomes 32.
        Assert.Equal(New Point(CInt((100 - lbl.Width) / 2), CInt((92 - lbl.Height) / 2)), lbl.Location)

        ' chkEnabledExamples governs BB, and chkPanelBack governs both OverPanel3 and GDExit.
        Field(Of CheckBox)(form, "chkEnabledExamples").Checked = False
        Assert.False(Field(Of MyButton)(form, prefix & "BB").Enabled)
        Field(Of CheckBox)(form, "chkPanelBack").Checked = False
        Assert.False(Field(Of MyButton)(form, prefix & "OverPanel3").Enabled)
        Assert.False(Field(Of MyButton)(form, prefix & "GDExit").Enabled)
        Field(Of CheckBox)(form, "chkEnabledExamples").Checked = True
        ClickShape(Field(Of MyButton)(form, prefix & "GDExit"))
        ' Exit disposes the form, so the form is not closed again here.
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub MyButtonTestFormJobs()
        RunTheJobs(New MyButtonTestForm.Form1(), "MyButton")
    End Sub

    <Fact>
    Public Sub CButtonTestFormJobs()
        RunTheJobs(New CButtonTestForm.Form1(), "CButton")
    End Sub

    <Fact>
    Public Sub ComboTesterSelectsItem1AndDrawsItsColours()
        Using form As New MyComboBox_Tester.Form1()
            form.Show()
            Dim combo As MyComboBox = Field(Of MyComboBox)(form, "MyComboBox1")
            Assert.Equal(1, combo.SelectedIndex)
            Assert.Equal(1, Field(Of ComboBox)(form, "ComboBox1").SelectedIndex)
            ' PaintFrame is invoked directly on an off-screen bitmap, so the frame colour is
            ' checked without the control being drawn on screen.
            Using bmp As New Bitmap(combo.Width, combo.Height), g As Graphics = Graphics.FromImage(bmp)
                Dim paintFrame As Reflection.MethodInfo = GetType(MyComboBox).GetMethod("PaintFrame", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                paintFrame.Invoke(combo, {g})
                Assert.Equal(Color.LawnGreen.ToArgb(), bmp.GetPixel(0, combo.Height \ 2).ToArgb())
            End Using
        End Using
    End Sub

End Class
