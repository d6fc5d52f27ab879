''' <summary>
''' Resize Anchored Test: resize the window and the anchored panels follow its edges.
''' </summary>
Public Class Form2

End Class
