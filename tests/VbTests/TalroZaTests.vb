Imports System.IO

Public Class TalroZaTests

    ''' <summary>
    ''' Lines are joined by line feeds only, and the offsets asserted below count on this text. For
    ''' example, "Module Demo" plus its feed ends at 12, the comment's apostrophe is at 16, and the
    ''' third line starts at 29 and is 32 characters long.
    ''' </summary>
    Private Const Code As String = "Module Demo" & vbLf & "    ' says hello" & vbLf & "    Dim s As String = ""Dim here""" & vbLf & "End Module"

    Private Shared Function Editor(ByVal f As Form) As talroZa.talroZa
        Return CType(GetMember(f, "TalroZa1"), talroZa.talroZa)
    End Function

    ''' <summary>
    ''' Reading a colour works by selecting one character of the inner RichTextBox. This moves the
    ''' box's selection, so any check on the selection must come before it or set the selection
    ''' again.
    ''' </summary>
    Private Shared Function ColourAt(ByVal box As talroZa.talroZa, ByVal start As Integer) As Color
        Dim rtf As RichTextBox = CType(GetMember(box, "RTF"), RichTextBox)
        rtf.Select(start, 1)
        Return rtf.SelectionColor
    End Function

    <Fact>
    Public Sub LoadRecoloursAndLinesGoToExportAndSave()
        Dim f As New Tester.Form1()
        f.Show()
        ' A fresh folder per run keeps the written and exported files apart from other runs, and
        ' Finally deletes it with everything in it.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "talroZa" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Try
            Dim box As talroZa.talroZa = Editor(f)
            File.WriteAllText(Path.Combine(dir, "demo.vb"), Code)
            box.LoadFile(Path.Combine(dir, "demo.vb"), RichTextBoxStreamType.PlainText)
            box.RecolorCode()
            ' Keywords come out blue and the comment green. "Dim" inside the string literal must
            ' stay black, so the colouring must skip keywords inside quotes.
            Assert.Equal(Color.Blue.ToArgb, ColourAt(box, 0).ToArgb)             ' Module
            Assert.Equal(Color.Green.ToArgb, ColourAt(box, 18).ToArgb)           ' the comment
            Assert.Equal(Color.Black.ToArgb, ColourAt(box, Code.IndexOf("""Dim") + 1).ToArgb)   ' inside the string

            box.GoToLine(3)
            Assert.Equal({2, 32, 4}, {box.LineNumber, box.LineLength, box.LineCount})
            Assert.Equal("    Dim s As String = ""Dim here""", box.LineText)
            Assert.Equal(29, box.LineStartPosition)
            box.GoToLine(2, talroZa.talroZa.LinePosition.LinePosition_Front)
            box.SelectText(box.LineStartPosition, 4)
            Assert.Equal(12, box.LineStartPosition)
            Assert.Equal(0, box.FirstVisibleLine)

            ' By default the export wraps coloured words in font tags. With False it writes no
            ' font tags at all.
            box.ExportToHtml(Path.Combine(dir, "c.html"))
            box.ExportToHtml(Path.Combine(dir, "p.html"), False)
            Assert.Contains("<font color=""Blue"">Module", File.ReadAllText(Path.Combine(dir, "c.html")))
            Assert.DoesNotContain("<font", File.ReadAllText(Path.Combine(dir, "p.html")))
            box.SaveFile(Path.Combine(dir, "s.txt"), RichTextBoxStreamType.PlainText)
            box.SaveFile(Path.Combine(dir, "s.rtf"), RichTextBoxStreamType.RichText)
            ' Carriage returns are dropped before comparing, so the plain-text save passes whether
            ' it writes LF or CR LF line endings.
            Assert.Equal(Code, File.ReadAllText(Path.Combine(dir, "s.txt")).Replace(vbCr, ""))
            box.Clear()
            ' After Clear, reloading the RTF must bring back both the text and the blue of the
            ' first keyword.
            box.LoadFile(Path.Combine(dir, "s.rtf"), RichTextBoxStreamType.RichText)
            Assert.Equal(Code, box.Text.Replace(vbCr, ""))
            Assert.Equal(Color.Blue.ToArgb, ColourAt(box, 0).ToArgb)
        Finally
            f.Close()
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub TypingOnTheLastLineKeepsTheTextAndColoursIt()
        Dim f As New Tester.Form1()
        f.Show()
        Try
            Dim box As talroZa.talroZa = Editor(f)
            Dim rtf As RichTextBox = CType(GetMember(box, "RTF"), RichTextBox)
            rtf.Focus()
            rtf.Select(rtf.TextLength, 0)
            ' The typed carriage return must arrive as a line feed in Text. "If z" then sits on
            ' the last line, which has no line break after it, so colouring that line is checked
            ' too.
            For Each c As Char In "Dim xy" & vbCr & "If z"
                ' Key down, character and key up, as the window gets them from the keyboard.
                Run(rtf, "WndProc", Message.Create(rtf.Handle, &H100, New IntPtr(AscW(Char.ToUpper(c))), IntPtr.Zero))
                ' The key-down and key-up messages carry the upper-case letter as the virtual-key
                ' code, while the character message carries the character actually typed.
                Run(rtf, "WndProc", Message.Create(rtf.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero))
                Run(rtf, "WndProc", Message.Create(rtf.Handle, &H101, New IntPtr(AscW(Char.ToUpper(c))), IntPtr.Zero))
            Next
            Assert.Equal("Dim xy" & vbLf & "If z", box.Text)
            Assert.Equal(Color.Blue.ToArgb, ColourAt(box, 0).ToArgb)             ' Dim
            Assert.Equal(Color.Black.ToArgb, ColourAt(box, 4).ToArgb)
            Assert.Equal(Color.Blue.ToArgb, ColourAt(box, 7).ToArgb)             ' If, on the last line
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EditMenuCutPasteDeleteUndoAndSelection()
        Dim f As New Tester.Form1()
        f.Show()
        Try
            Dim box As talroZa.talroZa = Editor(f)
            box.Text = "alpha beta"
            Click(f, "MenuItem2_Click")                      ' Undo before any snapshot keeps the text
            Assert.Equal("alpha beta", box.Text)
            box.SelectText(0, 6)
            Click(f, "MenuItem4_Click")                      ' Cut
            Assert.Equal("beta", box.Text)
            Click(f, "MenuItem2_Click")                      ' Undo
            Assert.Equal("alpha beta", box.Text)
            box.SelectText(6, 4)
            Assert.Equal("beta", box.SelectedText)
            ' SelectedRTF returns the selection as a standalone RTF document, which is why it
            ' starts with the RTF header.
            Assert.StartsWith("{\rtf", box.SelectedRTF)
            box.SelectText(0, 5)
            Click(f, "MenuItem5_Click")                      ' Copy
            box.SelectText(6, 0)
            Click(f, "MenuItem6_Click")                      ' Paste
            Assert.Equal("alpha alphabeta", box.Text.TrimEnd(vbLf))   ' Mono's own RTF paste adds a line feed
            box.SelectText(6, 5)
            Click(f, "MenuItem7_Click")                      ' Delete
            Assert.Equal("alpha beta", box.Text.TrimEnd(vbLf))
            Click(f, "MenuItem9_Click")                      ' Select All
            Assert.Equal(box.Text, box.SelectedText)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FindNextWrapsAndReplaceAll()
        Dim f As New Tester.Form1()
        f.Show()
        Try
            Dim box As talroZa.talroZa = Editor(f)
            box.Text = "Dim a" & vbLf & "dim b" & vbLf & "Dimmer"
            Click(f, "MenuItem36_Click")                     ' Replace...
            Dim dlg As Form = Application.OpenForms.Cast(Of Form).Single(Function(o) o.Name = "frmFindReplace")
            CType(GetMember(dlg, "txtFindWhat"), TextBox).Text = "dim"
            CType(GetMember(dlg, "txtReplaceWith"), TextBox).Text = "Var"
            CType(GetMember(dlg, "chkWholeWord"), CheckBox).Checked = True
            ' With whole word on and match case off, the first two searches find "Dim" and "dim"
            ' and pass over "Dimmer". The third search wraps back to the top.
            Assert.True(CBool(Run(dlg, "FindNext")))
            Assert.True(CBool(Run(dlg, "FindNext")))
            Assert.Equal("dim", box.SelectedText)
            Assert.True(CBool(Run(dlg, "FindNext")))         ' wraps to the top
            Assert.Equal("Dim", box.SelectedText)
            ' With match case on, only the lower-case "dim" matches as a whole word. ReplaceAll
            ' returns the count 1 and leaves "Dim" and "Dimmer" as they are.
            CType(GetMember(dlg, "chkMatchCase"), CheckBox).Checked = True
            Assert.Equal(1, Run(dlg, "ReplaceAll"))
            Assert.Equal("Dim a" & vbLf & "Var b" & vbLf & "Dimmer", box.Text)
            dlg.Close()
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub HtmlShowsMarkupCharactersOfTextAndCommentsAsText()
        Dim f As New Tester.Form1()
        f.Show()
        Try
            Dim box As talroZa.talroZa = Editor(f)
            box.Text = "x = a < b ' a<b & c"
            ' With all three flags False the output has no tags, and < and & are escaped both in
            ' the code and in the comment. With the third flag True, the comment still carries the
            ' escaped text.
            Assert.Equal("x = a &lt; b ' a&lt;b &amp; c", box.ConvertToHTML(False, False, False))
            Assert.Contains("' a&lt;b &amp; c", box.ConvertToHTML(False, False, True))
        Finally
            f.Close()
        End Try
    End Sub

End Class
