Imports DDP = DropDownPanel.DropDownPanel

Public Class DropDownPanelTests

    Private Shared Sub Mouse(ByVal p As DDP, ByVal handler As String, ByVal x As Integer, Optional ByVal clicks As Integer = 1)
        ' Every mouse event is sent at height 10 in the header, so only x chooses the part that is
        ' hit; clicks is 2 for a double-click.
        Run(p, handler, New MouseEventArgs(MouseButtons.Left, clicks, x, 10, 0))
    End Sub

    <Fact>
    Public Sub TestFormJobsSetThePanels()
        Dim f As New DropDownPanelTestForm.Form1()
        f.Show()
        Try
            ' Picks a panel by its number: p(3) is the member DropDownPanel3.
            Dim p As Func(Of Integer, DDP) = Function(n) CType(GetMember(f, "DropDownPanel" & n), DDP)
            CType(GetMember(f, "Button2"), Button).PerformClick()
            Assert.Equal("Button2 Clicked", p(1).Text)
            CType(GetMember(f, "MonthCalendar1"), MonthCalendar).SetDate(New Date(2024, 3, 5))
            ' The picked date is shown in the current culture's short date format.
            Assert.Equal(New Date(2024, 3, 5).ToShortDateString, p(2).Text)

            p(3).OpenDropDown()
            Assert.Equal("Click the Picture to select", p(3).Text)
            ' Raising the picture's OnClick must set the panel's text and image.
            Run(GetMember(f, "Jack"), "OnClick", EventArgs.Empty)
            Assert.Equal("Jack", p(3).Text)
            Assert.NotNull(p(3).GraphicImage)
            CType(GetMember(f, "butClear"), Button).PerformClick()
            Assert.Null(p(3).GraphicImage)
            ' Clear removes the image and also closes the panel.
            Assert.False(p(3).IsOpen)

            p(4).OpenDropDown()
            CType(GetMember(f, "RadioButton3"), RadioButton).PerformClick()
            Dim grid As DataGridView = CType(GetMember(f, "DataGridView1"), DataGridView)
            ' The radio choice writes a first grid row holding a row label, the button's name and
            ' a short tag, and closes panel 4.
            Assert.Equal({"Row #1", "RadioButton3", "RB-3"}, (From c As DataGridViewCell In grid.Rows(0).Cells Select CStr(c.Value)).ToArray())
            Assert.False(p(4).IsOpen)

            Dim list As CheckedListBox = CType(GetMember(f, "CheckedListBox1"), CheckedListBox)
            list.SetItemChecked(0, True) : list.SetItemChecked(2, True) : list.SelectedIndex = 1
            ' Two items are checked, so the text counts 2; selecting item 1 does not change the
            ' count.
            Assert.Equal("2 Checked", p(5).Text)
            Dim tree As TreeView = CType(GetMember(f, "TreeView1"), TreeView)
            tree.SelectedNode = tree.Nodes(1)
            Assert.Equal(tree.Nodes(1).Text, p(9).Text)

            CType(GetMember(f, "RadioButton7"), RadioButton).PerformClick()
            Assert.Equal("Ellipse", p(10).Text)
            ' The Ellipse image must have Gold at (15, 9).
            Assert.Equal(Color.Gold.ToArgb, p(10).GraphicImage.GetPixel(15, 9).ToArgb)
            CType(GetMember(f, "Button8"), Button).PerformClick()
            Assert.Equal("3", p(11).Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AnchoredHeaderFollowsTheResizedForm()
        Dim f As New DropDownPanelTestForm.Form2()
        f.Show()
        Try
            Dim p As DDP = CType(GetMember(f, "DropDownPanel1"), DDP)
            Dim w As Integer = p.HeaderWidth
            f.Width += 100
            ' The anchored header grows by the same 100 pixels as the form.
            Assert.Equal(w + 100, p.HeaderWidth)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ButtonPinDoubleClickAndLeaveOpenAndClose()
        Dim f As New Form()
        Dim p As New DDP With {.HeaderWidth = 150, .PanelSize = New Size(200, 100), .ShowPushPin = True, .PushPinState = DDP.ePushPinState.Show, .StartUpState = DDP.eStartUpState.Closed}
        Dim raised As New List(Of Boolean)
        ' Keeps the open flag of every DropDown event, in order, for the check at the end.
        AddHandler p.DropDown, Sub(s, open) raised.Add(open)
        f.Controls.Add(p)
        f.Show()
        Try
            Mouse(p, "OnMouseDown", 140) : Mouse(p, "OnMouseUp", 140)     ' the drop-down button
            Assert.True(p.IsOpen)
            ' When open, the control takes the panel's width 200 and a height of 121; closed, it
            ' is 150x20, as checked below.
            Assert.Equal(New Size(200, 121), p.Size)
            Run(p, "OnLeave", EventArgs.Empty)
            ' Leaving the control closes an open panel whose pin is not down.
            Assert.False(p.IsOpen)
            p.OpenDropDown()
            Mouse(p, "OnMouseDown", 120)                                    ' the pin
            ' Pressing the pin turns Show into Down.
            Assert.Equal(DDP.ePushPinState.Down, p.PushPinState)
            Mouse(p, "OnMouseDown", 140) : Mouse(p, "OnMouseUp", 140)
            Run(p, "OnLeave", EventArgs.Empty)
            p.CloseDropDown()
            ' With the pin down, neither the button, nor leaving, nor CloseDropDown closes the
            ' panel, and none of them raises DropDown.
            Assert.True(p.IsOpen)
            Mouse(p, "OnMouseDoubleClick", 40, 2)                           ' the text box
            ' A double-click on the text area closes the panel even while it is pinned.
            Assert.False(p.IsOpen)
            p.OpenDropDown()
            p.ForceCloseDropDown()
            Assert.False(p.IsOpen)
            ' ForceCloseDropDown closes the panel and also sets the pin back to Up.
            Assert.Equal(DDP.ePushPinState.Up, p.PushPinState)
            Assert.Equal(New Size(150, 20), p.Size)
            ' The trace is: False at start-up, True (button), False (leave), True (OpenDropDown),
            ' False (double-click), True (OpenDropDown), False (force close). The pinned steps add
            ' nothing.
            Assert.Equal({False, True, False, True, False, True, False}, raised.ToArray())
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CentreGradientPaintsColourBInTheMiddle()
        Dim p As New DDP With {.HeaderWidth = 100, .PanelSize = New Size(100, 100), .PanelCornerRadius = 0, .PanelBackColorA = Color.Blue, .PanelBackColorB = Color.White, .PanelGradientType = DDP.eGradientType.VerticalCenter}
        ' IsOpen is set directly with no form, so OnPaint draws the open panel into a 100x121
        ' bitmap.
        p.IsOpen = True
        Using bmp As New Bitmap(100, 121)
            Run(p, "OnPaint", New PaintEventArgs(Graphics.FromImage(bmp), New Rectangle(0, 0, 100, 121)))
            Assert.True(bmp.GetPixel(50, 71).B > 240 AndAlso bmp.GetPixel(50, 71).R > 230)
            ' With VerticalCenter, row 71 in the middle must be near white (colour B), while rows
            ' 23 and 118 near the edges must have little red, that is stay close to blue (colour
            ' A).
            Assert.True(bmp.GetPixel(50, 23).R < 30 AndAlso bmp.GetPixel(50, 118).R < 30)
        End Using
    End Sub

End Class
