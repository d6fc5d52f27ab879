' Stand-in for the VB6 compatibility library's Support module: only Format, handed on to the
' Visual Basic run-time's Format, which takes the same styles ("0#", "#.##", "Long Date", ...).
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support

        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            Return Strings.Format(Expression, Style)
        End Function

    End Module

End Namespace
