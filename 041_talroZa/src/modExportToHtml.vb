' Converts the text of a RichTextBox into HTML. The plain path escapes the text and turns line
' feeds and tabs into markup. The colored path wraps keywords and comments in font tags.
' GetExportCode returns the markup with an optional html/body wrapper, while ExportCode always
' wraps it and saves it through WriteFile. The colored path runs HTML_Body, which scans each line
' one character at a time and replaces the control's own text with the generated markup.
#Region " Imports "
Imports System
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

#End Region

Friend Module modExportToHtml

    Public Function GetExportCode(ByVal IncludeHeader As Boolean, _
                            ByVal IncludeFooter As Boolean, _
                            ByVal ColorCode As Boolean, _
                            ByVal RTF As RichTextBox, _
                            ByVal KeyWordColor As System.Drawing.Color, _
                            ByVal CommentColor As System.Drawing.Color, _
                            ByVal NormalTextColor As System.Drawing.Color, _
                            ByVal KeywordList As String, _
                            ByVal KeywordDelimiter As String, _
                            ByVal CommentCharacter As String, _
                            ByVal TextFont As System.Drawing.Font) As String
        Dim Header As String
        Dim Footer As String
        Dim Keyword_Start As String
        Dim Comment_Start As String
        Dim Normal_Start As String
        Dim EndTag As String
        Dim sb As New System.Text.StringBuilder

        ' Font name and point size go into the body style, e.g. 10 pt Courier New gives
        ' font-family:Courier New; font-size:10pt;.
        Header = "<html><head><title>Source Code</title></head><body style=""font-family:" & TextFont.Name & "; font-size:" & TextFont.SizeInPoints & "pt;"">"
        Footer = "</body></html>"
        If ColorCode = True Then
            ' ColorTranslator.ToHtml yields a color name for named colors and #RRGGBB otherwise.
            ' All three start tags share the one EndTag.
            Keyword_Start = "<font color=""" & System.Drawing.ColorTranslator.ToHtml(KeyWordColor) & """>"
            Comment_Start = "<font color=""" & System.Drawing.ColorTranslator.ToHtml(CommentColor) & """>"
            Normal_Start = "<font color=""" & System.Drawing.ColorTranslator.ToHtml(NormalTextColor) & """>"
            EndTag = "</font>"
            With sb
                If IncludeHeader = True Then
                    .Append(Header)
                End If

                .Append(HTML_Body(RTF, _
                                  Keyword_Start, _
                                  Comment_Start, _
                                  Normal_Start, _
                                  EndTag, KeywordList, _
                                  KeywordDelimiter, _
                                  CommentCharacter))
                If IncludeFooter = True Then
                    .Append(Footer)
                End If
            End With
        Else
            With sb
                If IncludeHeader = True Then
                    .Append(Header)
                End If
                ' Escaping runs before the substitutions so the inserted <br> and &nbsp; entities
                ' are not escaped themselves.
                .Append(Replace(Replace(EscapeHtml(RTF.Text), vbLf, "<br>"), vbTab, "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;"))
                If IncludeFooter = True Then
                    .Append(Footer)
                End If
            End With
        End If
        Return sb.ToString
    End Function

    Public Sub ExportCode(ByVal FilePath As String, _
                            ByVal ColorCode As Boolean, _
                            ByVal RTF As RichTextBox, _
                            ByVal KeyWordColor As System.Drawing.Color, _
                            ByVal CommentColor As System.Drawing.Color, _
                            ByVal NormalTextColor As System.Drawing.Color, _
                            ByVal KeywordList As String, _
                            ByVal KeywordDelimiter As String, _
                            ByVal CommentCharacter As String, _
                            ByVal TextFont As System.Drawing.Font)
        Dim Header As String
        Dim Footer As String
        Dim Keyword_Start As String
        Dim Comment_Start As String
        Dim Normal_Start As String
        Dim EndTag As String
        Dim sb As New System.Text.StringBuilder

        Header = "<html><head><title>Source Code</title></head><body style=""font-family:" & TextFont.Name & "; font-size:" & TextFont.SizeInPoints & "pt;"">"
        Footer = "</body></html>"
        If ColorCode = True Then
            Keyword_Start = "<font color=""" & System.Drawing.ColorTranslator.ToHtml(KeyWordColor) & """>"
            Comment_Start = "<font color=""" & System.Drawing.ColorTranslator.ToHtml(CommentColor) & """>"
            Normal_Start = "<font color=""" & System.Drawing.ColorTranslator.ToHtml(NormalTextColor) & """>"
            EndTag = "</font>"
            With sb
                .Append(Header)
                .Append(HTML_Body(RTF, _
                                  Keyword_Start, _
                                  Comment_Start, _
                                  Normal_Start, _
                                  EndTag, KeywordList, _
                                  KeywordDelimiter, _
                                  CommentCharacter))
                .Append(Footer)
            End With
        Else
            With sb
                .Append(Header)
                .Append(Replace(Replace(EscapeHtml(RTF.Text), vbLf, "<br>"), vbTab, "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;"))
                .Append(Footer)
            End With
        End If
        WriteFile(FilePath, sb.ToString)
    End Sub

    Private Sub WriteFile(ByVal FilePath As String, ByVal FileContent As String)
        ' FileMode.Create truncates an existing file, so the seek to the end lands at position
        ' zero and only the new content remains.
        Dim FS As New FileStream(FilePath, FileMode.Create, FileAccess.Write)
        Dim SW As New StreamWriter(FS)

        With SW
            .BaseStream.Seek(0, SeekOrigin.End)
            .Write(FileContent)
            .Flush()
            .Close()
        End With
        FS.Close()
        SW = Nothing
        FS = Nothing
    End Sub


    Private Function HTML_Body(ByVal RTF As RichTextBox, _
                               ByVal KeywordTag As String, _
                               ByVal CommentTag As String, _
                               ByVal NormalTag As String, _
                               ByVal EndTag As String, _
                               ByVal KeywordList As String, _
                               ByVal KeywordDelimiter As String, _
                               ByVal CommentCharacter As String) As String

        Dim Index As Integer
        Dim Temp As String
        Dim currentWord As String
        Dim WordLength As Integer
        Dim Keywords() As String
        Dim x As Integer
        Dim MaxLine As Integer
        Dim CheckForComment As Boolean
        Dim StringLiteral As Boolean
        Dim currentLine As String
        Dim tempLine As String
        Dim sb As New StringBuilder
        ' IsKeyword uses BinarySearch, so words are found only if this list is sorted in the
        ' default comparer's order.
        Keywords = Split(KeywordList, KeywordDelimiter)


        ' Drawing is suspended while the control is rewritten, and the Finally unlocks it even if
        ' the scan throws.
        LockUpdate(True)
        Try
        With RTF
            MaxLine = .Lines.GetUpperBound(0)
            For x = 0 To MaxLine
                ' Tabs become five spaces. The appended space makes a line's last word end on a
                ' delimiter, so it is still checked, e.g. the If in End If.
                currentLine = Replace(Replace(.Lines(x), vbLf, ""), vbTab, "     ") & " "
                ' Get the length, once, so we don't have to keep doing it for the loop
                WordLength = Len(currentLine)
                currentWord = ""
                tempLine = ""
                For Index = 1 To WordLength
                    Temp = Mid(currentLine, Index, 1)


                    ' The space and the period are both word delimiters, so we want to add
                    ' the process the word when we get to them
                    If Temp = " " Or _
                        Temp = "." Or _
                        Temp = "(" Or _
                        Temp = ")" Then


                        ' If the current Word is a keyword, the tag it
                        If IsKeyword(Keywords, currentWord) = True Then
                            ' Words are checked only when a space, period or parenthesis ends
                            ' them, so in Me.Close() both Me and Close are looked up.
                            currentWord = (KeywordTag & currentWord & EndTag)

                        End If

                        ' The space and the period are both part of the text
                        tempLine = tempLine & currentWord & Temp
                        currentWord = ""
                    Else
                        ' Keep track of the string literal, this is to make sure we don't
                        ' color comments in a string literal
                        ' Or We detect the start of the comment
                        If Temp = Chr(34) Then
                            ' StringLiteral flips on each raw quote and is not reset between
                            ' lines, so quote parity carries forward. A comment marker inside an
                            ' open quote stays plain text.
                            StringLiteral = Not StringLiteral
                        End If
                        ' The current character is joined with the next Len(CommentCharacter)-1
                        ' characters, e.g. for // at index 5 it compares characters 5 and 6.
                        If (Temp & Mid(currentLine, Index + 1, Len(CommentCharacter) - 1)) = CommentCharacter Then
                            If StringLiteral = False Then
                                ' The rest of the line, trailing space included, is escaped and
                                ' wrapped after any pending characters of the current word, and
                                ' scanning of this line ends.
                                currentWord = currentWord & CommentTag & EscapeHtml(Mid(currentLine, Index)) & EndTag
                                tempLine = tempLine & currentWord & " "
                                CheckForComment = False
                                ' Jump out of the loop early
                                Exit For
                            End If
                        End If
                        ' The character isn't a delimiter add it to the string
                        If Temp = Chr(34) Then Temp = "&quot;"
                        ' Escaping happens after the quote and comment checks, which need the raw
                        ' character. Since Temp holds a single character, the order of these
                        ' replacements cannot double-escape.
                        If Temp = Chr(38) Then Temp = "&amp;"
                        If Temp = Chr(60) Then Temp = "&lt;"
                        If Temp = Chr(62) Then Temp = "&gt;"
                        currentWord = currentWord & Temp
                    End If

                Next Index


                ' Only runs of five spaces become &nbsp;, e.g. seven spaces give five &nbsp; and
                ' two plain spaces.
                tempLine = Replace(tempLine, "     ", "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;") & "<br>"
                sb.Append(tempLine)

            Next x

            ' The control is cleared and refilled with the markup, and the return value is read
            ' back from it.
            .Clear()

            .Text = sb.ToString

        End With
        Finally
            LockUpdate(False)
        End Try

        Return RTF.Text

    End Function

    Private Function IsKeyword(ByVal KeyWordArray As Array, ByVal Word As String) As Boolean
        ' The word is trimmed first, and any non-negative index counts as a match, with the
        ' default case-sensitive string comparison.
        If Array.BinarySearch(KeyWordArray, Trim(Word)) < 0 Then Return False Else Return True
    End Function

    Private Function EscapeHtml(ByVal Text As String) As String
        ' & is replaced first; replacing it last would turn the &lt; just produced into &amp;lt;.
        Return Replace(Replace(Replace(Replace(Text, "&", "&amp;"), "<", "&lt;"), ">", "&gt;"), Chr(34), "&quot;")
    End Function

End Module
