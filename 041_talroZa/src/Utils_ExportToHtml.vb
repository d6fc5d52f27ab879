' Turns the text of a RichTextBox into an HTML page or fragment, either as plain escaped text or
' with keywords and comments wrapped in font color tags. GetExportCode returns the markup, and
' ExportCode builds the same full page and hands it to WriteFile. Coloured output comes from
' HTML_Body, which walks the control line by line, splits words at spaces, periods and
' parentheses, and tests each word with IsKeyword. HTML_Body replaces the control's text with the
' generated markup and returns the markup read back from the control, so a coloured export leaves
' the box holding HTML.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Friend Module Utils_ExportToHtml
    ''' <summary>
    ''' Header and footer are optional so the result can be embedded in another page. With ColorCode
    ''' off, the colour, keyword, delimiter and comment arguments are ignored, and only the font and
    ''' the text are used.
    ''' </summary>
    Public Function GetExportCode( _
            ByVal IncludeHeader As Boolean, _
            ByVal IncludeFooter As Boolean, _
            ByVal ColorCode As Boolean, _
            ByVal RTF As System.Windows.Forms.RichTextBox, _
            ByVal KeyWordColor As System.Drawing.Color, _
            ByVal CommentColor As System.Drawing.Color, _
            ByVal NormalTextColor As System.Drawing.Color, _
            ByVal KeywordList As String, _
            ByVal KeywordDelimiter As String, _
            ByVal CommentCharacter As String, _
            ByVal TextFont As System.Drawing.Font _
            ) As String

        Dim headerHTML As String
        Dim footerHTML As String
        Dim sbHTML As System.Text.StringBuilder = New System.Text.StringBuilder

        Dim KeywordTag As String
        Dim CommentTag As String
        Dim NormalTag As String
        Dim EndTag As String


        ' The body style carries the control's font, so a 10 point font gives font-size:10pt in
        ' the style attribute.
        headerHTML = "<html><head><title>Source Code</title></head><body style=" & Chr(34) & "font-family:" & TextFont.Name & "; font-size:" & TextFont.SizeInPoints & "pt;" & Chr(34) & ">"
        footerHTML = "</body></html>"

        If ColorCode Then
            ' ColorTranslator.ToHtml turns each Color into an HTML colour string, so each tag
            ' opens a font element in that colour.
            KeywordTag = "<font color=" & Chr(34) & System.Drawing.ColorTranslator.ToHtml(KeyWordColor) & Chr(34) & ">"
            CommentTag = "<font color=" & Chr(34) & System.Drawing.ColorTranslator.ToHtml(CommentColor) & Chr(34) & ">"
            NormalTag = "<font color=" & Chr(34) & System.Drawing.ColorTranslator.ToHtml(NormalTextColor) & Chr(34) & ">"

            EndTag = "</font>"

            With sbHTML
                If IncludeHeader Then .Append(headerHTML)
                ' After this call the control holds the generated markup rather than the source
                ' text.
                .Append(HTML_Body(RTF, KeywordTag, CommentTag, NormalTag, EndTag, KeywordList, KeywordDelimiter, CommentCharacter))
                If IncludeFooter Then .Append(footerHTML)
            End With


        Else
            With sbHTML
                If IncludeHeader Then .Append(headerHTML)
                ' Without coloring, markup characters are escaped, then line feeds and tabs are
                ' converted, and each tab becomes five non-breaking spaces.
                .Append(Replace(Replace(HtmlEscape(RTF.Text), Chr(10), "<br>"), Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;"))
                If IncludeFooter Then .Append(footerHTML)
            End With

        End If

        GetExportCode = sbHTML.ToString

    End Function

    ''' <summary>
    ''' Builds the same output as GetExportCode with header and footer always included, then writes
    ''' it to FilePath.
    ''' </summary>
    Public Sub ExportCode( _
            ByVal FilePath As String, _
            ByVal ColorCode As Boolean, _
            ByVal RTF As System.Windows.Forms.RichTextBox, _
            ByVal KeyWordColor As System.Drawing.Color, _
            ByVal CommentColor As System.Drawing.Color, _
            ByVal NormalTextColor As System.Drawing.Color, _
            ByVal KeywordList As String, _
            ByVal KeywordDelimiter As String, _
            ByVal CommentCharacter As String, _
            ByVal TextFont As System.Drawing.Font _
            )

        Dim headerHTML As String
        Dim footerHTML As String
        Dim sbHTML As System.Text.StringBuilder = New System.Text.StringBuilder

        Dim KeywordTag As String
        Dim CommentTag As String
        Dim NormalTag As String
        Dim EndTag As String


        headerHTML = "<html><head><title>Source Code</title></head><body style=" & Chr(34) & "font-family:" & TextFont.Name & "; font-size:" & TextFont.SizeInPoints & "pt;" & Chr(34) & ">"
        footerHTML = "</body></html>"

        If ColorCode Then
            KeywordTag = "<font color=" & Chr(34) & System.Drawing.ColorTranslator.ToHtml(KeyWordColor) & Chr(34) & ">"
            CommentTag = "<font color=" & Chr(34) & System.Drawing.ColorTranslator.ToHtml(CommentColor) & Chr(34) & ">"
            NormalTag = "<font color=" & Chr(34) & System.Drawing.ColorTranslator.ToHtml(NormalTextColor) & Chr(34) & ">"

            EndTag = "</font>"

            With sbHTML
                .Append(headerHTML)
                ' As in GetExportCode, the control's text is replaced with the markup before the
                ' file is written.
                .Append(HTML_Body(RTF, KeywordTag, CommentTag, NormalTag, EndTag, KeywordList, KeywordDelimiter, CommentCharacter))
                .Append(footerHTML)
            End With


        Else
            With sbHTML
                .Append(headerHTML)
                .Append(Replace(Replace(HtmlEscape(RTF.Text), Chr(10), "<br>"), Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;"))
                .Append(footerHTML)
            End With

        End If

        ' WriteFile opens the path with FileMode.Create, so an existing file is truncated rather
        ' than appended to.
        WriteFile(FilePath, sbHTML.ToString)

    End Sub

    Private Sub WriteFile(ByVal FilePath As String, ByVal FileContent As String)


        Dim filestr As System.IO.FileStream
        Dim arquivo As System.IO.StreamWriter

        filestr = New System.IO.FileStream(FilePath, IO.FileMode.Create, IO.FileAccess.Write)
        arquivo = New System.IO.StreamWriter(filestr)

        With arquivo
            ' FileMode.Create starts the file empty, so this seek stays at offset 0. The writer
            ' uses StreamWriter's default UTF-8 encoding, and closing it also closes filestr.
            .BaseStream.Seek(0, System.IO.SeekOrigin.End)
            .Write(FileContent)
            .Flush()
            .Close()
        End With

        filestr.Close()

    End Sub
    ''' <summary>
    ''' Builds each line from strCurrent, the finished output, and strMaster, the word being
    ''' collected. A word is flushed at a space, period or parenthesis and is wrapped in KeywordTag
    ''' when IsKeyword finds it. The delimiter itself is emitted uncoloured.
    ''' </summary>
    Private Function HTML_Body _
            ( _
                ByVal RTF As System.Windows.Forms.RichTextBox, _
                ByVal KeywordTag As String, _
                ByVal CommentTag As String, _
                ByVal NormalTag As String, _
                ByVal EndTag As String, _
                ByVal KeywordList As String, _
                ByVal KeywordDelimiter As String, _
                ByVal CommentCharacter As String _
            ) As String

        Dim strCurrent As String
        Dim strLine As String
        Dim strChar As String
        Dim intLenLine As Integer
        Dim intPos As Integer
        Dim IsCode As Boolean
        Dim strMaster As String
        Dim sbHTML As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim arKeyList2() As String

        ' Split keeps entries exactly as written between delimiters, and IsKeyword searches them
        ' with BinarySearch. KeywordList must therefore already be sorted in the default string
        ' comparison order, with no stray spaces around the delimiter, for keywords to be found.
        arKeyList2 = Split(KeywordList, KeywordDelimiter)
        ' The desktop window stays locked while the control is rewritten and is unlocked in
        ' Finally, so an exception inside the loop still restores drawing.
        Utils_LockWindowUpdate.LockUpdate(True)
        Try

        With RTF
            Dim f As Integer = .Lines.GetUpperBound(0)
            Dim z As Integer
            For z = 0 To f
                ' Tabs become five spaces, and one trailing space is added so the last word on the
                ' line reaches the delimiter branch and gets its keyword check. For example, "End
                ' If" becomes "End If " and If is tested at the final space.
                strLine = Replace(Replace(.Lines(z), Chr(10), ""), Chr(9), Space(5)) & Space(1)
                intLenLine = Len(strLine)
                strMaster = ""
                strCurrent = ""

                For intPos = 1 To intLenLine
                    strChar = Mid(strLine, intPos, 1)
                    If strChar = " " Or strChar = "." Or strChar = "(" Or strChar = ")" Then
                        If IsKeyword(arKeyList2, strMaster) Then
                            strMaster = KeywordTag & strMaster & EndTag
                        End If
                        strCurrent = strCurrent & strMaster & strChar
                        strMaster = ""

                    Else
                        If strChar = Chr(34) Then
                            ' IsCode flips on every double quote, so it marks text inside a string
                            ' literal, and comment markers are ignored while it is True. It is
                            ' declared outside the line loop, so an unmatched quote carries that
                            ' state into the following lines.
                            IsCode = Not (IsCode)
                        End If

                        ' Compares the current character plus the next Len(CommentCharacter)-1
                        ' characters with the marker, which needs a non-empty CommentCharacter.
                        ' With "//" and the line "x = 1 // note ", the first slash matches, the
                        ' rest "// note " is escaped and wrapped in CommentTag, and the remaining
                        ' characters are skipped.
                        If (strChar & Mid(strLine, intPos + 1, VB.Len(CommentCharacter) - 1) = CommentCharacter) AndAlso (Not (IsCode)) Then
                            ' Any word still collected in strMaster is emitted before the comment
                            ' without a keyword check, such as the "a" in "a//b".
                            strMaster = strMaster & CommentTag & HtmlEscape(Mid(strLine, intPos)) & EndTag
                            strCurrent = strCurrent & strMaster & " "
                            IsCode = False
                            Exit For
                        Else
                            ' The quote toggle above must see the raw character, so escaping
                            ' happens after it. Escaped characters become part of the word, so a
                            ' word containing & is looked up as &amp;.
                            If strChar = Chr(34) Then
                                strChar = "&quot;"
                            End If

                            If strChar = "&" Then
                                strChar = "&amp;"
                            End If

                            If strChar = "<" Then
                                strChar = "&lt;"
                            End If

                            If strChar = ">" Then
                                strChar = "&gt;"
                            End If

                            strMaster = strMaster & strChar

                        End If
                    End If
                Next intPos

                ' Only complete runs of five spaces become non-breaking spaces, so seven leading
                ' spaces give five &nbsp; followed by two ordinary spaces. Each source line ends
                ' in <br>, so the output contains no real line breaks.
                strCurrent = Replace(strCurrent, Space(5), "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;") & "<br>"
                sbHTML.Append(strCurrent)
            Next z
        End With

        ' The markup replaces the control's text, and the return value is read back from RTF.Text.
        RTF.Clear()
        RTF.Text = sbHTML.ToString
        Finally
            Utils_LockWindowUpdate.LockUpdate(False)
        End Try

        HTML_Body = RTF.Text

    End Function


    Private Function IsKeyword(ByVal KeyWordArray As Array, ByVal Word As String) As Boolean
        ' Only the searched word is trimmed. BinarySearch returns a negative index when there is
        ' no exact match, so lookups are case-sensitive and depend on the array order.
        If Array.BinarySearch(KeyWordArray, Trim(Word)) < 0 Then
            IsKeyword = False
        Else
            IsKeyword = True
        End If
    End Function

    Private Function HtmlEscape(ByVal Text As String) As String
        ' The & is replaced first so that the & inside the &lt; and &gt; entities added afterwards
        ' is not escaped again. For example, "a<b&c" becomes "a&lt;b&amp;c".
        Return Replace(Replace(Replace(Text, "&", "&amp;"), "<", "&lt;"), ">", "&gt;")
    End Function

End Module
