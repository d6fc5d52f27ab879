Imports System.CodeDom.Compiler

Public Class Form1
    Dim ep As New EvalProvider
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txt_Code.Text = "Return (20 * sin(3))"
        Me.Show()
        txt_Code.Focus()
    End Sub

    Private Sub txt_Code_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Code.TextChanged
        CompileAndRunCode(txt_Code.Text)
    End Sub


    Sub CompileAndRunCode(ByVal text As String)


        Dim sw As New Stopwatch
        sw.Start()

        Dim oRetObj As Object = ep.Eval(text)
        txt_Result.Text = ""

        ' A Nothing result, such as from a body without Return, falls into the error branch even
        ' when the count is zero.
        If oRetObj IsNot Nothing AndAlso ep.ErrorCount = 0 Then
            txt_Result.ForeColor = Color.Black
            txt_Result.Text &= "Type  = " & oRetObj.GetType.ToString & vbCrLf
            txt_Result.Text &= "Value = " & oRetObj.ToString & vbCrLf
        Else
            txt_Result.ForeColor = Color.DarkRed
            txt_Result.Text &= "Error Count = " & ep.ErrorCount & vbCrLf
            txt_Result.Text &= ep.Errors & vbCrLf
        End If
    End Sub

End Class
