''' <summary>
''' Extends RichTextBox to check and highlight a small line-based command language, one line at a
''' time. OnTextChanged recolors the line holding the caret, and ColorAllLines walks every line.
''' Both go through ColorSingleLine, which saves the caret, paints the line with the default colors,
''' lets AutomationLanguageColors normalize and check it, then restores the caret. Two flags are
''' shared state: m_bPaint makes WndProc drop WM_PAINT while selections and colors change, and
''' m_TextChangedEventEnabled makes OnTextChanged ignore notifications raised during a recolor.
''' Comments get the comment background from the apostrophe on, and lines that break the grammar get
''' the error background across the whole line.
''' </summary>
Public Class SyntaxRichTextBox
    Inherits System.Windows.Forms.RichTextBox

    ''' <summary>
    ''' Cleared by ColorSingleLine around its selection and color changes; while False,
    ''' OnTextChanged returns at once, so neither recoloring nor the base TextChanged event runs.
    ''' </summary>
    Friend m_TextChangedEventEnabled As Boolean = True
    ''' <summary>
    ''' m_bPaint is read by WndProc; while False, WM_PAINT messages are answered without painting.
    ''' </summary>
    Private m_bPaint As Boolean = True, m_strKeywords As String

    Private Color_Form As Color = Color.FromArgb(220, 220, 240)
    Private Color_Panels As Color = Color.FromArgb(240, 240, 240)

    Private Color_PanelEditing As Color = Color.FromArgb(240, 220, 180)
    Private Color_Text As Color = Color.FromArgb(0, 0, 30)

    Private Color_BackEditing As Color = Color.FromArgb(255, 250, 240)
    Private Color_BackRunning As Color = Color.FromArgb(240, 240, 240)
    Private Color_Back As Color

    ''' <summary>
    ''' Reset background given to every line before it is checked; the comment and error colors
    ''' below are laid over it.
    ''' </summary>
    Private Color_ActiveBack As Color = Color.FromArgb(255, 255, 190)
    Private Color_CommentBack As Color = Color.FromArgb(240, 255, 240)
    Private Color_ErrorBack As Color = Color.FromArgb(255, 200, 180)
    Private Color_UnusedBack As Color = Color.FromArgb(60, 60, 80)

    '-------------------------------------------------------------------------------------------------------------------------
    'Color all lines in Automation Language
    '-------------------------------------------------------------------------------------------------------------------------
    Public Sub ColorAllLines()
        Dim i As Integer
        ' Painting is held off for the whole pass so the control is not redrawn after each line's
        ' selection change; it is turned back on only after the last line.
        m_bPaint = False
        For i = 0 To MyBase.Lines.Length - 1
            ColorSingleLine(i)
        Next
        m_bPaint = True
    End Sub


    '-------------------------------------------------------------------------------------------------------------------------
    'Check if Messages need to be processed and handled before passing them on
    'here the Windows WM_PAINT "message" is blocked, depending on m_bPaint
    '-------------------------------------------------------------------------------------------------------------------------
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' &HF is the Win32 WM_PAINT message number; every other message goes straight to the base
        ' control.
        Const WM_PAINT As Integer = &HF
        If (m.Msg = WM_PAINT) Then
            If (Me.m_bPaint = True) Then
                MyBase.WndProc(m)
            Else
                ' Returning without calling the base handler means the text is not drawn for this
                ' message.
                m.Result = IntPtr.Zero
            End If
        Else
            MyBase.WndProc(m)
        End If
    End Sub
    '-------------------------------------------------------------------------------------------------------------------------
    'check if the TEXT has been changed in the RichTextBox
    '-------------------------------------------------------------------------------------------------------------------------
    'critically important. if TextChangedEvent gets disabled, myrtxt.CanUndo can not be checked 
    '-------------------------------------------------------------------------------------------------------------------------
    protected overrides sub OnTextChanged(e as EventArgs)
        ' Returning here also skips MyBase.OnTextChanged, so TextChanged handlers don't see the
        ' changes the recoloring itself makes.
        if(m_TextChangedEventEnabled=False) then  Return
        m_bPaint=false
        ' Only the line holding the caret is recolored; text pasted over several lines leaves the
        ' other lines with their old colors until ColorAllLines runs.
        ColorSingleLine(GetLineFromCharIndex(SelectionStart))
        m_bPaint=true
        've gotta turn Win Paint on, otherwise nothing is updated.
        MyBase.OnTextChanged(e)
    End sub   

    '-------------------------------------------------------------------------------------------------------------------------
    'ColorSingleLine ends with the first invisible Character
    '-------------------------------------------------------------------------------------------------------------------------
    Private Sub ColorSingleLine(ByVal i As Integer)
        ' Set before any selection or color change, so OnTextChanged returns instead of recoloring
        ' again.
        m_TextChangedEventEnabled = False
        ' Caret position saved here and restored at the end; a selection the user had is not kept
        ' and comes back with length 0.
        Dim n As Integer = Me.SelectionStart
        SelectLine(i)   'select the invisible Character , if not done manually, end the changes are reflected in the coloring
        ' Resetting to the default colors first clears an error or comment mark left from an
        ' earlier check, so a corrected line loses its error background.
        Me.SelectionColor = Me.Color_Text
        Me.SelectionBackColor = Me.Color_ActiveBack
        AutomationLanguageColors(i)
        Me.SelectionStart = n
        Me.SelectionLength = 0
        m_TextChangedEventEnabled = True
    End Sub

    '-------------------------------------------------------------------------------------------------------------------------
    'Find the type of the line, look for the keyword at the start of the trimmed, lower line
    '-------------------------------------------------------------------------------------------------------------------------
    Private Sub AutomationLanguageColors(ByVal i As Integer)
        If i < 0 OrElse i >= Me.Lines.Length Then Exit Sub
        ' Case is folded and outer blanks trimmed, so keyword matching below ignores case and
        ' indentation.
        Dim s As String = Me.Lines(i).ToLowerInvariant.Trim
        Dim CommentChar As Integer, action As String()
        ' Removing Spaces from all lines
        RemoveMultipleSpaces(s)
        'remove comments, where considered, but highlight later on
        CommentChar = RemoveComments(s)
        ' CommentChar is -1 with no apostrophe, 0 for a line that is all comment (nothing left to
        ' check), or the apostrophe's offset in the normalized text. E.g. "  Wait   Seconds 5  '
        ' pause" becomes "wait seconds 5 ' pause", the apostrophe is at 15, s becomes "wait
        ' seconds 5", and the line is then checked as a command with two arguments.
        If CommentChar > -1 Then
            MarkCommentLine(i, CommentChar)
            If CommentChar = 0 Then Exit Sub
        End If
        If s = "" Then Exit Sub
        ' Tokens are split on single spaces only; since just runs of two or more whitespace
        ' characters are collapsed, a lone tab between words stays inside one token.
        action = Split(s, " ")
        ' The case is the number of arguments after the command word; more than three arguments is
        ' always an error.
        Select Case action.Length - 1
            Case 0
                Select Case action(0)
                    Case "return", "stop"
                    Case Else : MarkErrorLine(i)
                End Select
            Case 1
                Select Case action(0)
                    ' label and goto take any single argument without further checks.
                    Case "label", "goto"
                    Case "wait"
                        Select Case action(1)
                            Case "gcodeend"
                            Case Else : MarkErrorLine(i)
                        End Select
                    Case Else : MarkErrorLine(i)
                End Select
            Case 2
                Select Case action(0)
                    Case "button"
                        ' A non-numeric button number and a bad property may both mark the line;
                        ' the second call only repeats the same background.
                        If Not IsNumeric(action(1)) Then MarkErrorLine(i)
                        Select Case action(2)
                            Case "enabled", "disabled"
                            Case Else : MarkErrorLine(i)
                        End Select
                    Case "input"
                        Select Case action(1)
                            Case "slot"
                                If Not IsNumeric(action(2)) Then MarkErrorLine(i)
                            Case Else : MarkErrorLine(i)
                        End Select
                    Case "load"
                        Select Case action(1)
                            Case "image", "program"
                            Case Else : MarkErrorLine(i)
                        End Select
                    Case "slot"
                        Select Case action(1)
                            Case "gcodeautomation"
                                If Not IsNumeric(action(2)) Then MarkErrorLine(i)
                            Case Else : MarkErrorLine(i)
                        End Select
                    Case "start"
                        Select Case action(1)
                            Case "gcode"
                                If Not IsNumeric(action(2)) Then MarkErrorLine(i)
                            Case Else : MarkErrorLine(i)
                        End Select
                    Case "wait"
                        Select Case action(1)
                            ' wait button accepts any third token.
                            Case "button"
                            Case "seconds", "millisec"
                                If Not IsNumeric(action(2)) Then MarkErrorLine(i)
                            Case Else : MarkErrorLine(i)
                        End Select
                    Case Else : MarkErrorLine(i)
                End Select
            Case 3
                Select Case action(0)
                    Case "button"
                        If Not IsNumeric(action(1)) Then MarkErrorLine(i)
                        Select Case action(2)
                            Case "text", "slot"
                            Case Else : MarkErrorLine(i)
                        End Select
                    Case "output"
                        Select Case action(1)
                            Case "slot"
                                ' Or evaluates both sides: the line is an error unless the slot is
                                ' numeric and the value is numeric or sleep. E.g. "output slot 3
                                ' sleep" passes, "output slot x 1" fails.
                                If Not IsNumeric(action(2)) Or Not (IsNumeric(action(3)) Or action(3) = "sleep") Then MarkErrorLine(i)
                            Case Else : MarkErrorLine(i)
                        End Select
                    Case "wait"
                        Select Case action(1)
                            Case "slot"
                                ' Only hi or low are accepted as the awaited level.
                                If Not IsNumeric(action(2)) Or Not (action(3) = "hi" Or action(3) = "low") Then MarkErrorLine(i)
                            Case Else : MarkErrorLine(i)
                        End Select
                    Case Else : MarkErrorLine(i)
                End Select
            Case Else
                MarkErrorLine(i)
        End Select
    End Sub

    Private Sub RemoveMultipleSpaces(ByRef s As String)
        ' Only runs of two or more whitespace characters become one space, so a single tab is left
        ' as it is.
        s = System.Text.RegularExpressions.Regex.Replace(s, "\s{2,}", " ")
    End Sub

    Private Function RemoveComments(ByRef s As String) As Integer
        ' The first apostrophe starts the comment, even inside a token; the returned index refers
        ' to the trimmed, collapsed string.
        Dim CommentStart As Integer = s.IndexOf("'")
        If CommentStart > 0 Then
            s = s.Remove(CommentStart).TrimEnd()
        End If
        ' A leading apostrophe empties the line so the caller has nothing to check.
        If CommentStart = 0 Then
            s = ""
        End If
        Return CommentStart
    End Function

    Private Sub MarkErrorLine(ByVal i As Integer)
        SelectLine(i)   'select the invisible Character , if not done manually, end the changes are reflected in the coloring
        ' Applied to the whole line, so it also covers a comment part that MarkCommentLine colored
        ' earlier.
        Me.SelectionBackColor = Me.Color_ErrorBack
    End Sub
    Private Sub MarkCommentLine(ByVal i As Integer, Optional ByVal FirstCommentedChar As Integer = -1)
        SelectLine(i)
        ' The offset is an index into the trimmed, collapsed text that RemoveComments saw, so the
        ' comment start is looked up again in the original line.
        If FirstCommentedChar > 0 Then
            Dim c As Integer = Me.Lines(i).IndexOf("'")
            ' Narrows the selection to run from the apostrophe to the end of the line; with 0 or
            ' the default -1 the whole line stays selected.
            Me.Select(Me.SelectionStart + c, Me.SelectionLength - c)
        End If
        Me.SelectionBackColor = Me.Color_CommentBack
    End Sub

    '-------------------------------------------------------------------------------------------------------------------------
    'SelectLine(ByVal i As Integer)
    '-------------------------------------------------------------------------------------------------------------------------
    Private Sub SelectLine(ByVal line As Integer)
        ' Out-of-range lines fall back to an empty selection at the start of the text, so the
        ' color settings that follow change no existing characters.
        If line >= 0 AndAlso line < Me.Lines.Length AndAlso Me.Lines.Length > 0 Then
            Dim start As Integer = Me.GetFirstCharIndexFromLine(line)  ' Get the 1st char index of the appropriate line
            ' Lines entries hold no line break, so the selection stops before it.
            Dim lenght As Integer = Me.Lines(line).Length
            Me.Select(start, lenght)
        Else
            Me.Select(0, 0)
        End If
    End Sub

End Class
