Imports SyntaxRTB.SyntaxHighlighter

Public Class SyntaxRichTextBoxTests

    ''' <summary>Mono's RichTextBox keeps only the last SelectionBackColor set, so one line is coloured at a time.</summary>
    Private Shared Function Colored(ByVal box As SyntaxRichTextBox, ByVal line As String) As Integer
        box.Text = line
        box.ColorAllLines()
        Return box.SelectionBackColor.ToArgb()
    End Function

    <Fact>
    Public Sub ColorAllLinesMarksValidInvalidAndCommentLines()
        Dim box As New SyntaxRichTextBox()
        Dim active As Integer = Color.FromArgb(255, 255, 190).ToArgb()
        Dim errorBack As Integer = Color.FromArgb(255, 200, 180).ToArgb()
        Dim comment As Integer = Color.FromArgb(240, 255, 240).ToArgb()
        ' Keywords match regardless of case and extra spaces. A value that is not a number, or an
        ' unknown or incomplete command, colours the line as an error.
        Assert.Equal(active, Colored(box, "  Wait   Seconds 5"))
        Assert.Equal(active, Colored(box, "wait slot 3 low"))
        Assert.Equal(errorBack, Colored(box, "wait seconds five"))
        Assert.Equal(errorBack, Colored(box, "button x text"))
        Assert.Equal(errorBack, Colored(box, "jump"))
        ' An apostrophe starts a comment even with no space before it, but the line is coloured as
        ' a comment only when the part before the apostrophe is valid. With "nap" the line stays
        ' an error.
        Assert.Equal(comment, Colored(box, "' note"))
        Assert.Equal(comment, Colored(box, "output slot 2 sleep'x"))
        Assert.Equal(comment, Colored(box, "wait seconds 5 ' pause"))
        Assert.Equal(errorBack, Colored(box, "output slot 2 nap'x"))
    End Sub

End Class
