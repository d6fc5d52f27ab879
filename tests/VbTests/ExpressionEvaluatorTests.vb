''' <summary>
''' Checks that Matter's DateOpened and UnpaidBill return the fixed values expected.
''' </summary>
Public Class ExpressionEvaluatorTests

    <Fact>
    Public Sub MatterAnswersItsDateAndBill()
        Dim m As New Expression_Evaluator.Matter()
        Assert.Equal(New Date(2003, 1, 2), m.DateOpened())
        Assert.Equal(123456.78, m.UnpaidBill())
    End Sub

End Class
