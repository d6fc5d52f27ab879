' Queries and moves the caret of a RichTextBox through edit-control messages sent with
' SendMessage, and adds a line-text lookup and a regex word count. GoToLine takes a 1-based line
' number, validates it against LineCount, and places the caret with EM_LINEINDEX. It then uses
' LineLength to reach the line end. The messages themselves work with zero-based lines.
Imports System
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Friend Module modRTF_Net


    Private Const EM_LINEINDEX As Short = &HBB
    Private Const EM_LINELENGTH As Short = &HC1
    Private Const EM_LINEFROMCHAR As Short = &HC9
    Private Const EM_GETLINECOUNT As Short = &HBA
    Private Const EM_GETFIRSTVISIBLELINE As Short = &HCE
    Public Enum LinePosition As Byte
        LinePosition_End
        LinePosition_Front
    End Enum


    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Public ReadOnly Property LineNumber(ByVal rtf As RichTextBox) As Integer
        Get
            ' A wParam of -1 asks for the zero-based line holding the caret or the start of the
            ' selection.
            Return SendMessage(rtf.Handle.ToInt32, EM_LINEFROMCHAR, -1, 0)
        End Get
    End Property

    Public ReadOnly Property LineText(ByVal rtf As RichTextBox) As String
        Get
            Try
                ' Counting the line feeds before the caret gives a zero-based index, e.g. "ab\ncd"
                ' with the caret at 4 gives index 1, "cd". An empty control throws here and yields
                ' "".
                Return CStr(rtf.Lines.GetValue(rtf.Text.Substring(0, rtf.SelectionStart).Split(ControlChars.Lf).Length - 1))
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property LineStartPosition(ByVal rtf As RichTextBox) As Integer
        Get
            Return SendMessage(rtf.Handle.ToInt32, EM_LINEINDEX, LineNumber(rtf), 0)
        End Get
    End Property

    Public ReadOnly Property LineLength(ByVal rtf As RichTextBox) As Integer
        Get
            ' EM_LINELENGTH measures the line containing this character index, without its line
            ' break.
            Return SendMessage(rtf.Handle.ToInt32, EM_LINELENGTH, rtf.SelectionStart, 0)
        End Get
    End Property

    Public ReadOnly Property LineCount(ByVal rtf As RichTextBox) As Integer
        Get
            Return SendMessage(rtf.Handle.ToInt32, EM_GETLINECOUNT, 0, 0)
        End Get
    End Property

    Public ReadOnly Property FirstVisibleLine(ByVal rtf As RichTextBox) As Integer
        Get
            Return SendMessage(rtf.Handle.ToInt32, EM_GETFIRSTVISIBLELINE, 0, 0)
        End Get
    End Property

    Public Sub GoToLine(ByVal rtf As RichTextBox, ByVal LineNumber As Integer, Optional ByVal LinePosition As LinePosition = modRTF_Net.LinePosition.LinePosition_End)

        If IsNumeric(LineNumber) Then
            Dim TotalLines As Integer = modRTF_Net.LineCount(rtf)
            If LineNumber > TotalLines Or LineNumber < 1 Then
                MessageBox.Show("Not a valid line number", "Not Valid", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Else
                ' The 1-based number is reduced by one for EM_LINEINDEX. LineLength then measures
                ' from the new SelectionStart, e.g. a line starting at 20 with 7 characters puts
                ' the caret at 27.
                rtf.SelectionStart = SendMessage(rtf.Handle.ToInt32, EM_LINEINDEX, LineNumber - 1, 0)
                If LinePosition = LinePosition.LinePosition_End Then rtf.SelectionStart += modRTF_Net.LineLength(rtf)
            End If
        Else
            MessageBox.Show("Not a valid line number", "Not Valid", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        End If
        ' Focus returns to the control on every path, including after the message box.
        rtf.Focus()
    End Sub

    Public ReadOnly Property WordCount(ByVal rtf As RichTextBox) As Integer
        Get
            Dim mMatch As Match
            Dim mCount As Integer

            ' Counts runs of word characters, so "don't stop" gives three matches.
            For Each mMatch In Regex.Matches(rtf.Text, "\w+") ' Regular expression que detecta palabras
                mCount += 1
            Next mMatch

            Return mCount
        End Get
    End Property
End Module
