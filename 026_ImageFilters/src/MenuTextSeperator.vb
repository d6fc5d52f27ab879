''' <summary>
''' A caption in a drop-down menu: its text on a band of BackColor, ruled off to the right. It is
''' never selected, and only its height is taken from Size: its width follows the text.
''' </summary>
<System.ComponentModel.DesignerCategory("")>
Public Class MenuTextSeperator
    Inherits ToolStripLabel

    Private Const Rule As Integer = 24

    Public Sub New()
        MyBase.New()
    End Sub

    Private Function TextWidth() As Integer
        Using b As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(b)
            Return CInt(Math.Ceiling(g.MeasureString(Me.Text, Me.Font).Width))
        End Using
    End Function

    Public Overrides Property Size() As Size
        Get
            Return MyBase.Size
        End Get
        Set(ByVal value As Size)
            MyBase.Size = New Size(TextWidth() + Rule, value.Height)
        End Set
    End Property

    Public Overrides Function GetPreferredSize(ByVal constrainingSize As Size) As Size
        Return New Size(TextWidth() + Rule, MyBase.Size.Height)
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim rc As New Rectangle(Point.Empty, Me.Size)
        Using b As New SolidBrush(Me.BackColor)
            e.Graphics.FillRectangle(b, rc)
        End Using
        Dim textSize As SizeF = e.Graphics.MeasureString(Me.Text, Me.Font)
        Using b As New SolidBrush(Me.ForeColor)
            e.Graphics.DrawString(Me.Text, Me.Font, b, 2, (rc.Height - textSize.Height) / 2)
        End Using
        Dim x As Integer = CInt(textSize.Width) + 6, y As Integer = rc.Height \ 2
        If x < rc.Width - 2 Then
            Using p As New Pen(Color.FromArgb(127, Me.ForeColor))
                e.Graphics.DrawLine(p, x, y, rc.Width - 2, y)
            End Using
        End If
    End Sub

End Class
