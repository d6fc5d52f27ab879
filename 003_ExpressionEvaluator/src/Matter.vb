''' <summary>
''' Two parameterless methods return constant values, one Date and one Double.
''' </summary>
Public Class Matter

    Public Function DateOpened() As Date
        Return #1/2/2003#
    End Function

    Public Function UnpaidBill() As Double
        Return 123456.78
    End Function

End Class
