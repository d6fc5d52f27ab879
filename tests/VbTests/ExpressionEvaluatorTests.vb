Public Class ExpressionEvaluatorTests

    <Fact>
    Public Sub MatterAnswersItsDateAndBill()
        Dim m As New Expression_Evaluator.Matter()
        Assert.Equal(New Date(2003, 1, 2), m.DateOpened())
        Assert.Equal(123456.78, m.UnpaidBill())
        Assert.Equal(0, CInt(Eval3.VariableComplexity.normal))
    End Sub

End Class
