Imports System.Reflection
Imports CustomControlsLib

Public Class CustomControlsTestFormTests

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>
    ''' DoEvents is pumped once after Show so that Load and the first layout have run before any
    ''' checks.
    ''' </summary>
    Private Shared Function Shown() As CustomControlsTestForm.Form1
        Dim form As New CustomControlsTestForm.Form1()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    <Fact>
    Public Sub LoadSelectsTheCombosAndTheTimerWritesTheListRows()
        Using form As CustomControlsTestForm.Form1 = Shown()
            Assert.Equal(4, Field(Of MyTabControl)(form, "MyTabControl1").SelectedIndex)
            Assert.Equal("English", Field(Of MyComboBox)(form, "ComboBox_Language").Text)
            Assert.Equal(0, Field(Of MyComboBox)(form, "MyComboBox8").SelectedIndex)
            Assert.Equal(2, Field(Of MyComboBox)(form, "cmb_PulsePolarity").SelectedIndex)
            Dim list As MyListView = Field(Of MyListView)(form, "MyListView1")
            Assert.Equal(13, list.Items.Count)
            ' The timer's handler is invoked once directly, which fills row 12 with Line and 12.
            GetType(CustomControlsTestForm.Form1).GetMethod("Timer1_Tick", Flags).Invoke(form, {Nothing, EventArgs.Empty})
            Assert.Equal("Line", list.Items(12).Text)
            Assert.Equal("12", list.Items(12).SubItems(1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub MovePadClickMovesOnceAndHoldingRepeats()
        Using form As CustomControlsTestForm.Form1 = Shown()
            Dim lbl As Label = Field(Of Label)(form, "lblMove")
            Dim right As MyButton = Field(Of MyButton)(form, "MyButtonMoveRight")
            Dim x As Integer = lbl.Left
            ClickShape(right)
            Assert.Equal(x + 4, lbl.Left)
            ' While the button is held, each tick repeats its action; one click plus two ticks at
            ' 4 px each gives 12 px, so the press and the release add no move of their own.
            Dim tick As MethodInfo = GetType(MyButton).GetMethod("RepeatTimer_Tick", Flags)
            Press(right, Centre(right))
            tick.Invoke(right, {Nothing, EventArgs.Empty})
            tick.Invoke(right, {Nothing, EventArgs.Empty})
            Release(right, Centre(right))
            Assert.Equal(x + 12, lbl.Left)
            ClickShape(Field(Of MyButton)(form, "MyButtonMoveCenter"))
            Assert.Equal(New Point(CInt((100 - lbl.Width) / 2), CInt((92 - lbl.Height) / 2)), lbl.Location)
        End Using
    End Sub

    <Fact>
    Public Sub OnOffTheThreeEnableBoxesAndExit()
        ' Not in a Using block, as Exit disposes the form at the end.
        Dim form As CustomControlsTestForm.Form1 = Shown()
        Dim onOff As MyButton = Field(Of MyButton)(form, "MyButtonON")
        ClickShape(onOff)
        Assert.Equal("Off", onOff.Text)
        Assert.Equal(Color.Red, onOff.ColorFillSolid)
        ' Each check box must disable its group while staying enabled itself, so it can re-enable
        ' the group.
        For Each pair As String() In {New String() {"chkPanelBack", "GroupBox5"}, New String() {"chkEnabledExamples", "GroupBox6"},
                                      New String() {"CheckBox_EnableTextBoxes", "MyGroupBox3"}}
            Dim box As CheckBox = Field(Of CheckBox)(form, pair(0))
            box.Checked = False
            Assert.False(Field(Of Control)(form, pair(1)).Enabled)
            Assert.True(box.Enabled)
            box.Checked = True
            Assert.True(Field(Of Control)(form, pair(1)).Enabled)
        Next
        ClickShape(Field(Of MyButton)(form, "MyButtonGDExit"))
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub SaveImageWritesPngOrJpgUnderTheChosenNameAlsoOverAnOldFileAndOpensIt()
        ' A script named xdg-open is put first on PATH and appends each argument it gets to
        ' opened.txt, so opening a saved image can be observed without a viewer.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "h3_052_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Dim opener As String = IO.Path.Combine(dir, "xdg-open")
        IO.File.WriteAllText(opener, "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & dir & "/opened.txt""" & vbLf)
        Process.Start("chmod", "+x """ & opener & """").WaitForExit()
        Dim path As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", dir & ":" & path)
        Try
            Using form As CustomControlsTestForm.Form1 = Shown()
                Dim img As Bitmap = CType(GetType(CustomControlsTestForm.Form1).GetMethod("GetImage", Flags).Invoke(form, {form}), Bitmap)
                Assert.Equal(form.Size, img.Size)
                IO.File.WriteAllText(IO.Path.Combine(dir, "shot.png"), "an older file")
                ' Saving to shot.bmp as png must write shot.png over the older file and raise no
                ' message.
                Assert.Empty(AnswerMessages(Sub() form.SaveImage(img, IO.Path.Combine(dir, "shot.bmp"), "png", 100)))
                ' A name without an extension and the format JPG in capitals must give shot.jpg.
                form.SaveImage(img, IO.Path.Combine(dir, "shot"), "JPG", 100)
                Dim png As Byte() = IO.File.ReadAllBytes(IO.Path.Combine(dir, "shot.png"))
                ' PNG files begin with byte &H89 and JPEG files with FF D8, so the bytes show the
                ' format and not just the name.
                Assert.Equal(&H89, CInt(png(0)))
                Dim jpg As Byte() = IO.File.ReadAllBytes(IO.Path.Combine(dir, "shot.jpg"))
                Assert.Equal(&HFF, CInt(jpg(0)))
                Assert.Equal(&HD8, CInt(jpg(1)))
                Dim opened As String = IO.Path.Combine(dir, "opened.txt")
                ' The opener runs apart from the test, so this polls up to about 5 s until both
                ' openings are logged.
                For i As Integer = 1 To 50
                    If IO.File.Exists(opened) AndAlso IO.File.ReadAllLines(opened).Length = 2 Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                Dim openedFiles As String() = IO.File.ReadAllLines(opened)
                ' Sorted because the two openings may be logged in either order.
                Array.Sort(openedFiles)
                Assert.Equal({IO.Path.Combine(dir, "shot.jpg"), IO.Path.Combine(dir, "shot.png")}, openedFiles)
            End Using
        Finally
            ' PATH is restored and the folder removed even when an assertion fails.
            Environment.SetEnvironmentVariable("PATH", path)
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

End Class
