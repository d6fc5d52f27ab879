Public Class Form1

    Dim xmlDoc As Xml.XmlDocument
    Dim bCancelEdit As Boolean

    ''' <summary>
    ''' These are set on double-click and read when the TextBox loses focus.
    ''' </summary>
    Dim CurrentSB As ListViewItem.ListViewSubItem
    Dim CurrentItem As ListViewItem

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Populate ListView from XML data store
        LoadXMLDocument()
    End Sub

    Private Sub LoadXMLDocument()
        xmlDoc = New Xml.XmlDocument
        xmlDoc.Load(My.Application.Info.DirectoryPath & "\data.xml")

        Dim li As ListViewItem
        Dim xe As Xml.XmlElement
        For Each xe In xmlDoc.SelectNodes("TestCricketBowlers/Bowler")
            li = ListView1.Items.Add(xe.GetAttribute("name"))
            li.SubItems.Add(xe.GetAttribute("country"))
            li.SubItems.Add(CInt(xe.SelectSingleNode("Runs").InnerText).ToString("#,###0"))
            li.SubItems.Add(CInt(xe.SelectSingleNode("Wickets").InnerText).ToString("#,###0"))
            li.SubItems.Add("0.00")
        Next

        CalculateAverage()

    End Sub

    Private Sub SaveXMLChanges(ByVal BowlerName As String, ByVal ChangeProperty As String, ByVal ChangeValue As Object)
        'Save given changes to XML data store (persist changes for whenever the program is restarted)
        Dim xe As Xml.XmlElement
        ' Finds the bowler by the name attribute, using the item's first column. If two bowlers
        ' share a name, the first match is updated.
        xe = xmlDoc.SelectSingleNode("TestCricketBowlers/Bowler[@name=""" & BowlerName & """]")
        xe.SelectSingleNode(ChangeProperty).InnerText = ChangeValue
        xmlDoc.Save(My.Application.Info.DirectoryPath & "\data.xml")
    End Sub

    Private Sub ListView1_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles ListView1.AfterLabelEdit
        'A bowler renamed in the list is renamed in the XML data store too, where later changes look it up by name
        If e.Label Is Nothing Then Exit Sub
        CType(xmlDoc.SelectSingleNode("TestCricketBowlers/Bowler[@name=""" & ListView1.Items(e.Item).Text & """]"), Xml.XmlElement).SetAttribute("name", e.Label)
        xmlDoc.Save(My.Application.Info.DirectoryPath & "\data.xml")
    End Sub

    Private Sub CalculateAverage()
        '
        'Recalculate the bowling average for the entire team
        '
        Dim lvSB As ListViewItem
        Dim bowlRuns, bowlWickets As Integer
        Dim bAve As Decimal
        For Each lvSB In ListView1.Items
            bowlRuns = CInt(lvSB.SubItems(2).Text)
            bowlWickets = CInt(lvSB.SubItems(3).Text)
            ' A bowler with zero wickets shows an Average of "0.00".
            If bowlWickets = 0 Then
                lvSB.SubItems(4).Text = "0.00"
                Continue For
            End If
            ' Integer division here yields a fractional result, so 1234 runs over 50 wickets gives
            ' 24.68.
            bAve = bowlRuns / bowlWickets

            lvSB.SubItems(4).Text = bAve.ToString("#,###0.00")
        Next

    End Sub

    Private Sub LV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown
        '
        'Check if the F2 key has been pressed
        '
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.F2
                e.Handled = True
                ' F2 always edits Runs Given (index 2).
                BeginEditListItem(ListView1.SelectedItems(0), 2)
        End Select
    End Sub

    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        '
        'Check if a the mouse was double clicked on it
        '
        CurrentItem = ListView1.GetItemAt(e.X, e.Y)
        If CurrentItem Is Nothing Then Exit Sub
        CurrentSB = CurrentItem.GetSubItemAt(e.X, e.Y)

        Dim iSubItem As Integer = CurrentItem.SubItems.IndexOf(CurrentSB)

        'EDITABLE SUB ITEMS
        'Runs Given
        'Wickets Taken
        'iSubItem = 2 to 3

        Select Case iSubItem
            Case 2, 3
            Case Else
                Exit Sub
        End Select

        'In-line MANUAL editing
        '----------------------

        'Edit the item
        Dim r As Rectangle
        Dim makePosX, makePosY, makeW As Integer
        r = CurrentSB.Bounds
        makePosX = r.Left + 2
        r = CurrentSB.Bounds
        makeW = r.Width

        With TextBox1
            ' Subitem bounds are relative to the ListView, so adding its Left and Top places the
            ' TextBox on the form.
            .SetBounds(makePosX + ListView1.Left, r.Top + ListView1.Top, makeW, CurrentSB.Bounds.Height)
            .Text = CurrentSB.Text
            'Mono opens the list's rename box on a click on the selected row: the list takes the focus back to end it first
            ListView1.Focus()
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                'Save the change
                bCancelEdit = False
                e.Handled = True
                ' Moving focus away raises LostFocus, which hides the TextBox and saves. The flag
                ' is set first so that handler reads it.
                ListView1.Focus()
            Case ChrW(Keys.Escape)
                'Cancel the edit
                bCancelEdit = True
                e.Handled = True
                ListView1.Focus()
        End Select
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        'First hide the TextBox to remove it from sight
        TextBox1.Hide()
        'Check if we need to cancel the edit
        If bCancelEdit = False Then
            ' Blank input leaves the cell as it was and saves nothing.
            If Not TextBox1.Text.Trim = "" Then
                If Not IsNumeric(TextBox1.Text) OrElse Math.Round(CDbl(TextBox1.Text)) > Integer.MaxValue OrElse Math.Round(CDbl(TextBox1.Text)) < Integer.MinValue Then
                    MsgBox("Please enter a numeric value in this field.", MsgBoxStyle.Exclamation)
                    ' Invalid input is dropped and the TextBox stays hidden; focus is not returned
                    ' to the ListView.
                    Exit Sub
                End If

                ' CInt rounds to a whole number, and the format adds group separators, so 1234.6
                ' shows as "1,235". This formatted text is what gets written to the XML, and CInt
                ' parses it again on load.
                CurrentSB.Text = CInt(TextBox1.Text).ToString("#,###0")

                'Save the change to XML data
                Dim iSubItem As Integer = CurrentItem.SubItems.IndexOf(CurrentSB)
                Dim sData As String
                If iSubItem = 2 Then
                    sData = "Runs"
                Else
                    sData = "Wickets"
                End If
                SaveXMLChanges(CurrentItem.Text, sData, CurrentSB.Text)
                CalculateAverage()
            End If
        Else
            ' Clear the flag so the next edit is not cancelled too.
            bCancelEdit = False
        End If
        ListView1.Focus()
    End Sub

    Private Sub BeginEditListItem(ByVal iTm As ListViewItem, ByVal SubItemIndex As Integer)
        'Simulates a MouseDoubleClick event on the specified ListViewItem and SubItem Index
        Dim mea As MouseEventArgs = New System.Windows.Forms.MouseEventArgs(MouseButtons.Left, 2, iTm.SubItems(SubItemIndex).Bounds.Location.X, iTm.SubItems(SubItemIndex).Bounds.Location.Y, 0)
        ListView1_MouseDoubleClick(ListView1, mea)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'Add some random fun!
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            ListView1.Items(i).SubItems(3).Text = Rnd(1000).ToString()
        Next
    End Sub
End Class
