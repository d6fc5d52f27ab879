' Stand-in for the VB6 compatibility library's FixedLengthString: a string that keeps its length,
' padded with NUL characters when set shorter and cut when set longer.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Class FixedLengthString
        Private ReadOnly length As Integer
        Private text As String

        Public Sub New(ByVal MaxChars As Integer)
            length = MaxChars
            text = New String(ChrW(0), MaxChars)
        End Sub

        Public Property Value() As String
            Get
                Return text
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                If value.Length > length Then value = value.Substring(0, length)
                text = value.PadRight(length, ChrW(0))
            End Set
        End Property
    End Class

End Namespace
