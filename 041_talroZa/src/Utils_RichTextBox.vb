' Caret, line and word helpers for a RichTextBox, built on EM_ line messages. Each property passes
' the control to the private SendMessage overload, which answers those messages from the control's
' own managed methods instead of calling user32. LineNumber feeds LineStartPosition and the
' EM_LINEINDEX default, and GoToLine combines LineCount, EM_LINEINDEX and LineLength to move the
' caret.
Imports System.Text.RegularExpressions

Module Utils_RichTextBox

    Private Const EM_LINEINDEX As Short = &HBB
    Private Const EM_LINELENGTH As Short = &HC1
    Private Const EM_LINEFROMCHAR As Short = &HC9
    Private Const EM_GETLINECOUNT As Short = &HBA
    Private Const EM_GETFIRSTVISIBLELINE As Short = &HCE

    ''' <summary>
    ''' Tells GoToLine where to leave the caret: at the start of the target line, or after its last
    ''' character by default.
    ''' </summary>
    Public Enum LinePosition As Byte
        LinePosition_End = 0
        LinePosition_Front = 1
    End Enum

    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" ( _
    ByVal hwnd As Integer, _
    ByVal wMsg As Integer, _
    ByVal wParam As Integer, _
    ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' The EM_ messages above, answered by the RichTextBox itself (under Mono no window procedure
    ''' behind user32 knows its text).
    ''' </summary>
    Private Function SendMessage(ByVal rtf As System.Windows.Forms.RichTextBox, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        ' Line numbers here are 0-based, and any message not listed returns 0, the Integer
        ' default.
        Select Case wMsg
            Case EM_LINEFROMCHAR
                ' A wParam of -1 means the current selection start.
                Return rtf.GetLineFromCharIndex(IIf(wParam = -1, rtf.SelectionStart, wParam))
            Case EM_LINEINDEX
                Return rtf.GetFirstCharIndexFromLine(IIf(wParam = -1, LineNumber(rtf), wParam))
            Case EM_LINELENGTH
                ' The line holding character index wParam is used to index Lines. An index past
                ' the last entry lets the function fall through and return 0.
                Dim Line As Integer = rtf.GetLineFromCharIndex(wParam)
                If Line < rtf.Lines.Length Then Return rtf.Lines(Line).Length
            Case EM_GETLINECOUNT
                Return rtf.GetLineFromCharIndex(rtf.TextLength) + 1
            Case EM_GETFIRSTVISIBLELINE
                ' The character nearest client point (1,1), the top-left corner, gives the topmost
                ' shown line.
                Return rtf.GetLineFromCharIndex(rtf.GetCharIndexFromPosition(New System.Drawing.Point(1, 1)))
        End Select
    End Function

    Public ReadOnly Property LineNumber(ByVal rtf As System.Windows.Forms.RichTextBox) As Integer
        Get
            ' Passing -1 makes SendMessage use SelectionStart, so this is the 0-based line of the
            ' caret.
            Return SendMessage(rtf, EM_LINEFROMCHAR, _
                                 -1, 0)
        End Get
    End Property

    Public ReadOnly Property LineText(ByVal rtf As System.Windows.Forms.RichTextBox) As String
        Get
            Dim ex As Exception
            Try

                ' Lines is split at line breaks, so the line feeds before the caret give its index
                ' (the control's own line number counts wrapped display lines). Out of range gives "".
                Return rtf.Lines.GetValue(rtf.Text.Substring(0, rtf.SelectionStart).Split(ControlChars.Lf).Length - 1)
            Catch ex
                Return ""
            End Try

        End Get
    End Property


    Public ReadOnly Property LineStartPosition(ByVal rtf As System.Windows.Forms.RichTextBox) As Integer
        Get
            Return SendMessage(rtf, EM_LINEINDEX, _
                                LineNumber(rtf), 0)
        End Get
    End Property

    Public ReadOnly Property LineLength(ByVal rtf As System.Windows.Forms.RichTextBox) As Integer
        Get
            ' Returns the length of the line holding the caret, without its line break.
            Return SendMessage(rtf, EM_LINELENGTH, _
                                rtf.SelectionStart, 0)
        End Get
    End Property

    Public ReadOnly Property LineCount(ByVal rtf As System.Windows.Forms.RichTextBox) As Integer
        Get
            Return SendMessage(rtf, EM_GETLINECOUNT, _
                                0, 0)
        End Get
    End Property

    Public ReadOnly Property FirstVisibleLine(ByVal rtf As System.Windows.Forms.RichTextBox) As Integer
        Get
            Return SendMessage(rtf, EM_GETFIRSTVISIBLELINE, _
                                0, 0)
        End Get
    End Property

    Public Sub GoToLine(ByVal rtf As System.Windows.Forms.RichTextBox, ByVal LineNumber As Integer, Optional ByVal LinePosition As Utils_RichTextBox.LinePosition = Utils_RichTextBox.LinePosition.LinePosition_End)
        If IsNumeric(LineNumber) Then
            Dim TotalLines As Integer

            TotalLines = LineCount(rtf)

            ' LineNumber is 1-based here: valid values run from 1 to LineCount, and any other
            ' value only shows the message.
            If LineNumber > TotalLines Or LineNumber < 1 Then
                MessageBox.Show("Not a valid line number", "Not Valid", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Else


                rtf.SelectionStart = SendMessage(rtf, EM_LINEINDEX, LineNumber - 1, 0)
                If LinePosition = Utils_RichTextBox.LinePosition.LinePosition_End Then
                    ' LineLength is read after the caret has moved, so it measures the target
                    ' line; in the example above the caret ends at 3 + 3 = 6.
                    rtf.SelectionStart = rtf.SelectionStart + LineLength(rtf)
                End If

            End If


        Else

            MessageBox.Show("Not a valid line number", "Not Valid", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        End If


        ' Focus is given back on every path, including after the error message.
        rtf.Focus()

    End Sub

    Public ReadOnly Property WordCount(ByVal rtf As System.Windows.Forms.RichTextBox) As Integer
        Get
            Dim k As Integer
            Dim m As Match
            ' Each run of letters, digits or underscores counts once, so "it's done_now" counts
            ' it, s and done_now as three words.
            For Each m In Regex.Matches(rtf.Text, "\w+")
                k = k + 1
            Next
            Return k

        End Get
    End Property
End Module
