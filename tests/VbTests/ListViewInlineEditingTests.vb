Imports System.IO

Public Class ListViewInlineEditingTests

    ''' <summary>
    ''' Returns the text of every subitem in order, including the first column's.
    ''' </summary>
    Private Shared Function Cells(ByVal item As ListViewItem) As String()
        Return (From s As ListViewItem.ListViewSubItem In item.SubItems Select s.Text).ToArray()
    End Function

    ''' <summary>
    ''' Calls the key handler directly with one character; the tests use 13 (Enter) to commit and 27
    ''' (Esc) to cancel.
    ''' </summary>
    Private Shared Sub Key(ByVal f As Form, ByVal c As Char)
        Run(f, "TextBox1_KeyPress", GetMember(f, "TextBox1"), New KeyPressEventArgs(c))
    End Sub

    <Fact>
    Public Sub EditsCommitOrCancelAndAreSavedToDataXml()
        ' Edits are written to data.xml in the output folder, so its text is kept here and written
        ' back in Finally to leave the file unchanged for later tests.
        Dim data As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.xml")
        Dim saved As String = File.ReadAllText(data)
        Dim f As New ListViewInlineEditing.Form1()
        f.Show()
        Try
            Dim lv As ListView = CType(GetMember(f, "ListView1"), ListView)
            Dim box As TextBox = CType(GetMember(f, "TextBox1"), TextBox)
            ' The last column is runs divided by wickets with two decimals: 1234 / 50 = 24.68.
            Assert.Equal({"Arthur Pace", "England", "1,234", "50", "24.68"}, Cells(lv.Items(0)))
            Assert.Equal("0.00", lv.Items(3).SubItems(4).Text)

            ' The double-click lands a few pixels inside the Wickets cell's bounds, so the handler
            ' picks column 3 and puts the text box over it with the cell's text.
            Dim cell As Rectangle = lv.Items(0).SubItems(3).Bounds              ' double-click on Wickets
            Run(f, "ListView1_MouseDoubleClick", lv, New MouseEventArgs(MouseButtons.Left, 2, cell.X + 5, cell.Y + 3, 0))
            Assert.True(box.Visible)
            Assert.Equal("50", box.Text)
            box.Text = "40"
            Key(f, ChrW(13))                                                      ' Enter commits
            Assert.False(box.Visible)
            ' The commit hides the box and recomputes the average from the new wickets: 1234 / 40
            ' = 30.85.
            Assert.Equal({"40", "30.85"}, {lv.Items(0).SubItems(3).Text, lv.Items(0).SubItems(4).Text})

            lv.Items(1).Selected = True
            ' F2 on the selected row opens the Runs column (subitem 2), showing its formatted text
            ' "3,310".
            Run(f, "LV_KeyDown", lv, New KeyEventArgs(Keys.F2))                  ' F2 edits Runs
            Assert.Equal("3,310", box.Text)
            box.Text = "9"
            Key(f, ChrW(27))                                                      ' Esc cancels
            ' Esc restores nothing new: the cell keeps "3,310" although the box held "9".
            Assert.Equal("3,310", lv.Items(1).SubItems(2).Text)
            Run(f, "LV_KeyDown", lv, New KeyEventArgs(Keys.F2))
            box.Text = "3630"
            Key(f, ChrW(13))                                                      ' the next edit is not cancelled
            ' A commit after a cancel still works, and the number is shown with a thousands
            ' separator; 3630 / 30.00 implies 121 wickets in that row.
            Assert.Equal({"3,630", "30.00"}, {lv.Items(1).SubItems(2).Text, lv.Items(1).SubItems(4).Text})
            f.Close()

            ' A new form reads data.xml again, so the committed values must have been saved.
            f = New ListViewInlineEditing.Form1()                                ' a restart shows the changes
            f.Show()
            lv = CType(GetMember(f, "ListView1"), ListView)
            Assert.Equal({"40", "3,630"}, {lv.Items(0).SubItems(3).Text, lv.Items(1).SubItems(2).Text})

            box = CType(GetMember(f, "TextBox1"), TextBox)
            lv.Items(1).Selected = True
            Run(f, "LV_KeyDown", lv, New KeyEventArgs(Keys.F2))
            ' 99999999999 is larger than the Integer maximum of 2,147,483,647, so the commit shows
            ' exactly one message and leaves the cell as it was.
            box.Text = "99999999999"                                              ' too big for a whole number
            Assert.Equal({"Please enter a numeric value in this field."}, AnswerMessages(Sub() Key(f, ChrW(13))))
            Assert.Equal("3,630", lv.Items(1).SubItems(2).Text)
            cell = lv.Items(0).SubItems(3).Bounds
            Run(f, "ListView1_MouseDoubleClick", lv, New MouseEventArgs(MouseButtons.Left, 2, cell.X + 5, cell.Y + 3, 0))
            box.Text = "0"
            Key(f, ChrW(13))
            ' Zero wickets gives an average of "0.00" and no division error.
            Assert.Equal({"0", "0.00"}, {lv.Items(0).SubItems(3).Text, lv.Items(0).SubItems(4).Text})
        Finally
            f.Close()
            File.WriteAllText(data, saved)
        End Try
    End Sub

    <Fact>
    Public Sub ACellOfTheSelectedRowSavesWhatIsTypedAlsoAfterTheBowlerIsRenamed()
        Dim data As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.xml")
        Dim saved As String = File.ReadAllText(data)
        Dim f As New ListViewInlineEditing.Form1()
        f.Show()
        Try
            Dim lv As ListView = CType(GetMember(f, "ListView1"), ListView)
            Dim box As TextBox = CType(GetMember(f, "TextBox1"), TextBox)
            lv.Items(0).Selected = True
            ' The item label editor is started directly, and its text box is found among the
            ' controls of the list's item_control member.
            lv.Items(0).BeginEdit()                                               ' Mono: a click on the selected row
            Dim rename As TextBox = CType(GetMember(lv, "item_control"), Control).Controls.OfType(Of TextBox)().Single()
            rename.Text = "Arthur Quick"
            ' Moving focus back to the list ends the rename and stores the new first-column text.
            lv.Focus()                                                            ' the rename ends
            Assert.Equal("Arthur Quick", lv.Items(0).Text)

            ' A label edit is started before the double-click, and the cell editor must still open
            ' and commit.
            lv.Items(0).BeginEdit()                                               ' the first click of a double-click
            Dim cell As Rectangle = lv.Items(0).SubItems(2).Bounds
            Run(f, "ListView1_MouseDoubleClick", lv, New MouseEventArgs(MouseButtons.Left, 2, cell.X + 5, cell.Y + 3, 0))
            Assert.True(box.Visible)
            box.Text = "1500"
            Key(f, ChrW(13))
            Assert.Equal("1,500", lv.Items(0).SubItems(2).Text)
            Dim doc As New Xml.XmlDocument()
            doc.Load(data)
            ' In data.xml the row is now found under its new name, so the saved Runs value is tied
            ' to the renamed bowler.
            Assert.Equal("1,500", doc.SelectSingleNode("TestCricketBowlers/Bowler[@name='Arthur Quick']/Runs").InnerText)
        Finally
            f.Close()
            File.WriteAllText(data, saved)
        End Try
    End Sub

End Class
