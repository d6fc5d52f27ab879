Imports System.IO

Public Class FindFilesTests

    Private Shared Function MakeTree() As String
        ' A new folder with a unique name under temp for each call, so tests never share files.
        Dim root As String = Path.Combine(Path.GetTempPath(), "findfiles_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, "a", "b"))
        ' An array with upper bound 1233 holds 1234 bytes, shown later as "1,234".
        File.WriteAllBytes(Path.Combine(root, "Thumbs.db"), New Byte(1233) {})
        File.WriteAllText(Path.Combine(root, "a", "thumbcache_32.db"), "x")
        File.WriteAllText(Path.Combine(root, "a", "b", "ehthumbs_vista.db"), "x")
        ' other.db and there_notes.txt are not among the thumbnail matches expected below; the
        ' .txt is the only match in the Form1 test.
        File.WriteAllText(Path.Combine(root, "a", "other.db"), "x")
        File.WriteAllText(Path.Combine(root, "a", "there_notes.txt"), "x")
        Return root
    End Function

    Private Shared Function Grid(ByVal form As Form) As DataGridView
        Return CType(GetMember(form, "dataGridViewFiles"), DataGridView)
    End Function

    <Fact>
    Public Sub SearchListsThumbFilesTickedAndCleanDeletesTheTickedOnes()
        Dim root As String = MakeTree()
        Using form As New FindFiles.MainForm()
            form.Show()     ' Load: system drive root and the About item through the user32 stand-in
            Dim combo As ComboBox = CType(GetMember(form, "comboPath"), ComboBox)
            Assert.Equal(Path.DirectorySeparatorChar.ToString(), combo.Text)
            combo.Text = root
            ' The same path is dropped down twice, to check it is not added again.
            Run(form, "OnPathDropDown", combo, EventArgs.Empty) : Run(form, "OnPathDropDown", combo, EventArgs.Empty)
            Assert.Equal(1, combo.Items.Cast(Of String)().Count(Function(i) i = root))    ' kept once in the history
            CType(GetMember(form, "checkInclude"), CheckBox).Checked = False
            Click(form, "OnButtonStart")
            ' Unticked, only the root's Thumbs.db is found; ticked, the files in a and a\b are
            ' found as well.
            Assert.Equal(1, Grid(form).RowCount)

            CType(GetMember(form, "checkInclude"), CheckBox).Checked = True
            Dim cleanDuringSearch As Boolean
            ' Notes whether Clean was ever enabled while rows were still being added.
            AddHandler Grid(form).RowsAdded, Sub() cleanDuringSearch = cleanDuringSearch Or CType(GetMember(form, "buttonClean"), Button).Enabled
            Click(form, "OnButtonStart")
            Assert.False(cleanDuringSearch)     ' Clean would clear the grid under the search
            Dim rows = Grid(form).Rows.Cast(Of DataGridViewRow)().ToList()
            ' Rows come in folder order, root first, then a, then a\b; column 4 holds the full
            ' path, column 1 the tick and column 2 the size.
            Assert.Equal({"Thumbs.db", "thumbcache_32.db", "ehthumbs_vista.db"}, rows.Select(Function(r) Path.GetFileName(CStr(r.Cells(4).Value))))
            Assert.All(rows, Sub(r) Assert.True(CBool(r.Cells(1).Value)))
            Assert.Equal("1,234", CStr(rows(0).Cells(2).Value).Trim())
            Assert.True(CType(GetMember(form, "buttonClean"), Button).Enabled)

            Click(form, "OnUncheck")
            Assert.All(rows, Sub(r) Assert.False(CBool(r.Cells(1).Value)))
            Click(form, "OnCheck")
            rows(0).Cells(1).Value = False
            ' With the first row unticked, Clean deletes only the ticked files, keeps Thumbs.db,
            ' leaves the unlisted other.db, and empties the grid.
            Click(form, "OnButtonClean")
            Assert.True(File.Exists(Path.Combine(root, "Thumbs.db")))
            Assert.False(File.Exists(Path.Combine(root, "a", "thumbcache_32.db")))
            Assert.False(File.Exists(Path.Combine(root, "a", "b", "ehthumbs_vista.db")))
            Assert.True(File.Exists(Path.Combine(root, "a", "other.db")))
            Assert.Equal(0, Grid(form).RowCount)
        End Using
    End Sub

    <Fact>
    Public Sub StopSearchEndsTheSearchAndAMissingFolderIsReported()
        Dim root As String = MakeTree()
        Using form As New FindFiles.MainForm()
            form.CreateControl()
            CType(GetMember(form, "comboPath"), ComboBox).Text = root
            ' Stopping on the first row added leaves one row and enables Start again.
            AddHandler Grid(form).RowsAdded, Sub() Click(form, "OnButtonStop")
            Click(form, "OnButtonStart")
            Assert.Equal(1, Grid(form).RowCount)
            Assert.True(CType(GetMember(form, "buttonStart"), Button).Enabled)
        End Using
        Using search As New FindFiles.FileSystemEnumerator(Path.Combine(root, "none"), "*.db", True)
            ' The constructor, outside the assert, must not throw; the throw must come from
            ' Matches, and ToList forces the enumeration.
            Assert.Throws(Of DirectoryNotFoundException)(Sub() search.Matches().ToList())
        End Using
    End Sub

    <Fact>
    Public Sub AboutComesFromTheSystemMenuCommand()
        Using form As New FindFiles.MainForm()
            form.Show()
            Dim shown As String = Nothing
            Dim t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   Dim about As Form = Application.OpenForms.OfType(Of FindFiles.AboutForm)().FirstOrDefault()
                                   ' The tick runs while WndProc is still handling the command; it
                                   ' keeps the About form's title and closes it.
                                   If about IsNot Nothing Then shown = about.Text : about.Close()
                               End Sub
            t.Start()
            ' A system-menu command whose wParam carries the About id, sent straight to the form's
            ' WndProc.
            Dim m As Message = Message.Create(form.Handle, FindFiles.MainForm.WM_SYSCOMMAND, New IntPtr(FindFiles.MainForm.IDM_ABOUT), IntPtr.Zero)
            Run(form, "WndProc", m)
            t.Stop()
            Assert.Equal("About Thumbs Cleaner", shown)
        End Using
    End Sub

    <Fact>
    Public Sub FindFilesFormSearchesRecursivelyForThePattern()
        Dim root As String = MakeTree()
        ' Form1 is taken from the default instances held by My.Forms.
        Dim myForms As Object = Type.GetType("FindFiles.My.MyProject, FindFiles").GetProperty("Forms", Flags).GetValue(Nothing)
        Dim form1 As Form = CType(GetMember(myForms, "Form1"), Form)
        form1.Show()
        ' BasePath is set after Show, so the search starts at the temp tree.
        form1.GetType().GetField("BasePath", Flags).SetValue(form1, root)
        Click(form1, "ButtonStart_Click")
        Assert.Equal({"there_notes.txt"}, Grid(form1).Rows.Cast(Of DataGridViewRow)().Select(Function(r) Path.GetFileName(CStr(r.Cells(4).Value))))
        ' The tree holds five files, so 5 are searched, and only there_notes.txt matches.
        Assert.Equal("5", CType(GetMember(form1, "txtSearchedFiles"), TextBox).Text)
        Assert.Equal(root, CType(GetMember(form1, "txtPath"), TextBox).Text)

        ' Stop search after the first folder: the subfolders are not searched.
        AddHandler Grid(form1).RowsAdded, Sub() Click(form1, "ButtonStop_Click")
        ' there.db sits in the root, so it is the row found first.
        File.WriteAllText(Path.Combine(root, "there.db"), "x")
        Click(form1, "ButtonStart_Click")
        Assert.Equal({"there.db"}, Grid(form1).Rows.Cast(Of DataGridViewRow)().Select(Function(r) Path.GetFileName(CStr(r.Cells(4).Value))))
        ' This form is not in a Using block, so it is disposed here.
        form1.Dispose()
    End Sub

End Class
