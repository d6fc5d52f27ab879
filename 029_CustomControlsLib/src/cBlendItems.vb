''' <summary>
''' The colours of a MyButton blend and their positions (0 to 1), one position for each colour.
''' </summary>
Public Class cBlendItems

    Private _iColor As Color() = New Color() {}
    Private _iPoint As Single() = New Single() {}

    Public Property iColor() As Color()
        Get
            Return _iColor
        End Get
        Set(ByVal value As Color())
            _iColor = value
        End Set
    End Property

    Public Property iPoint() As Single()
        Get
            Return _iPoint
        End Get
        Set(ByVal value As Single())
            _iPoint = value
        End Set
    End Property

    ''' <summary>A blend needs two colours or more, as many positions, running from 0 to 1.</summary>
    Friend Function IsUsable() As Boolean
        If _iColor Is Nothing OrElse _iPoint Is Nothing Then Return False
        If _iColor.Length < 2 OrElse _iColor.Length <> _iPoint.Length Then Return False
        Return _iPoint(0) = 0.0! AndAlso _iPoint(_iPoint.Length - 1) = 1.0!
    End Function

End Class
