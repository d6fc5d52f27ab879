' Stand-in for Windows' notepad: shows the text file named on the command line in a window.
Public Class Notepad
    Inherits Form

    Public Sub New()
        Dim args() As String = Environment.GetCommandLineArgs()
        Dim box As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill}
        Controls.Add(box)
        Size = New Size(600, 400)
        Text = "Notepad"
        If args.Length > 1 Then
            Text = IO.Path.GetFileName(args(1)) & " - Notepad"
            box.Text = IO.File.ReadAllText(args(1))
        End If
    End Sub
End Class
