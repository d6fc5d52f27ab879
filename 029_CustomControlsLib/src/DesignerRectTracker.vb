''' <summary>
''' Where MyButton's designer shows the grip of a focal point (CenterPtTracker, FocusPtTracker).
''' </summary>
Public Class DesignerRectTracker

    Private _isActive As Boolean
    Private _trackerRectangle As RectangleF

    Public Property IsActive() As Boolean
        Get
            Return _isActive
        End Get
        Set(ByVal value As Boolean)
            _isActive = value
        End Set
    End Property

    Public Property TrackerRectangle() As RectangleF
        Get
            Return _trackerRectangle
        End Get
        Set(ByVal value As RectangleF)
            _trackerRectangle = value
        End Set
    End Property

End Class
