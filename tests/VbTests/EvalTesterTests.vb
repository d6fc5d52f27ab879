Imports System.Reflection

Public Class EvalTesterTests

    Private Shared Function Box(ByVal f As Form, ByVal name As String) As TextBox
        ' The text boxes are reached as non-public instance properties of the form, through
        ' reflection.
        Return CType(f.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), TextBox)
    End Function

    <Fact>
    Public Sub TypoShowsErrorsThenAValidSnippetShowsItsValueAgain()
        Using f As New EvalTester.Form1()
            Dim result As TextBox = Box(f, "txt_Result")
            ' Setting the code text alone starts the evaluation; no button is pressed.
            Box(f, "txt_Code").Text = "Retrun 5"
            Assert.StartsWith("Error Count = ", result.Text)
            Assert.Contains("'Retrun' is not declared", result.Text)
            Assert.Equal(Color.DarkRed, result.ForeColor)
            Box(f, "txt_Code").Text = "Return ""ab"" & 1"
            Assert.Contains("Value = ab1", result.Text)
            ' A valid snippet shows its value and turns the text black again, replacing the
            ' earlier error text.
            Assert.Equal(Color.Black, result.ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub SnippetThatThrowsShowsTheExceptionAsAnError()
        Using f As New EvalTester.Form1()
            ' CInt("x") fails only when the code runs, yet it is reported as one error whose text
            ' quotes "x".
            Box(f, "txt_Code").Text = "Return CInt(""x"")"
            Assert.StartsWith("Error Count = 1", Box(f, "txt_Result").Text)
            Assert.Contains("""x""", Box(f, "txt_Result").Text)
        End Using
    End Sub

End Class
