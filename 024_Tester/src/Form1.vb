''' <summary>
''' Test window whose only actions are the zendatra's right-click menu handlers below.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' The TalroZa1 control and the menu items that the Handles clauses below bind to only exist
    ''' once InitializeComponent has run, so no handler can fire before this constructor finishes.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Startup "

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for the clipboard and common dialogs that
    ''' the Cut, Copy and Paste handlers rely on. Application.Run shows the default Form1 instance,
    ''' and the message loop ends when that form closes.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(My.Forms.Form1)
    End Sub

#End Region

    ''' <summary>
    ''' Calls Cut whether or not anything is selected, unlike the MenuItem7 handler further down.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        TalroZa1.Cut()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        TalroZa1.Undo()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        TalroZa1.Copy()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        TalroZa1.Paste()
    End Sub

    ''' <summary>
    ''' Cuts only when SelectedText is not empty, so with no selection this item does nothing.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        If Not TalroZa1.SelectedText() = "" Then
            TalroZa1.Cut()
        End If
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        TalroZa1.SelectAll()
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        MessageBox.Show(TalroZa1.SelectedText)
    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        MessageBox.Show(TalroZa1.SelectedRTF)
    End Sub

    ''' <summary>
    ''' Adds one before showing the value, so a LineNumber of 0 appears as 1 and a LineNumber of 4
    ''' appears as 5.
    ''' </summary>
    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
        MessageBox.Show(TalroZa1.LineNumber + 1)
    End Sub

    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click
        MessageBox.Show(TalroZa1.LineLength)
    End Sub

    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        MessageBox.Show(TalroZa1.LineText)
    End Sub

    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        MessageBox.Show(TalroZa1.LineStartPosition)
    End Sub

    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem23.Click
        MessageBox.Show(TalroZa1.LineCount)
    End Sub

    ''' <summary>
    ''' The text typed into the InputBox goes straight to GoToLine without any check or conversion
    ''' in this handler.
    ''' </summary>
    Private Sub MenuItem26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem26.Click
        TalroZa1.GoToLine(InputBox("Line Number:", "Go to line"))
    End Sub

    ''' <summary>
    ''' After a plain-text load, RecolorCode runs on the new content. The RTF load below does not
    ''' call it, so an RTF file keeps whatever formatting its own stream carries.
    ''' </summary>
    Private Sub MenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem30.Click
        TalroZa1.LoadFile(InputBox("File Path:", "Load File as Text"), System.Windows.Forms.RichTextBoxStreamType.PlainText)
        TalroZa1.RecolorCode()
    End Sub

    Private Sub MenuItem31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem31.Click
        TalroZa1.LoadFile(InputBox("File Path:", "Load File as RTF"), System.Windows.Forms.RichTextBoxStreamType.RichText)
    End Sub

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        TalroZa1.ExportToHtml(InputBox("File Path:", "Export HTML Colored File"))
    End Sub

    ''' <summary>
    ''' This is the same export as MenuItem14, except that it passes an extra False argument to
    ''' ExportToHtml.
    ''' </summary>
    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        TalroZa1.ExportToHtml(InputBox("File Path:", "Export HTML Colored File"), False)
    End Sub

    ''' <summary>
    ''' The PlainText stream type writes only the characters, so any coloring in the control is not
    ''' saved. The RTF save below keeps it.
    ''' </summary>
    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        TalroZa1.SaveFile(InputBox("File Path:", "Save File as Text"), System.Windows.Forms.RichTextBoxStreamType.PlainText)
    End Sub

    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        TalroZa1.SaveFile(InputBox("File Path:", "Save File as RTF"), System.Windows.Forms.RichTextBoxStreamType.RichText)
    End Sub

    ''' <summary>
    ''' These two handlers only open the control's own Find and Find/Replace dialogs, and the form
    ''' does not handle any search result.
    ''' </summary>
    Private Sub MenuItem35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem35.Click
        TalroZa1.ShowFindDialog()
    End Sub

    Private Sub MenuItem36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem36.Click
        TalroZa1.ShowFindReplaceDialog()
    End Sub
End Class
