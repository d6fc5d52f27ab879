''' <summary>
''' TabControl that draws its tabs: the selected one with a light gradient and bold caption, the
''' others flat.
''' </summary>
Public Class MyTabControl
    Inherits TabControl

    Public Sub New()
        ' OwnerDrawFixed sends every tab through OnDrawItem, and all tabs take the same size.
        DrawMode = TabDrawMode.OwnerDrawFixed
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        ' An index outside TabPages is ignored, which keeps the TabPages lookup below in range.
        If e.Index < 0 OrElse e.Index >= TabPages.Count Then Exit Sub
        Dim r As Rectangle = GetTabRect(e.Index)
        Dim selected As Boolean = (e.Index = SelectedIndex)
        ' LinearGradientBrush throws on an empty rectangle, so a zero-sized tab gets no fill.
        If r.Width > 0 AndAlso r.Height > 0 Then
            Using b As Brush = If(selected, _
                    CType(New Drawing2D.LinearGradientBrush(r, Color.White, Color.LightSteelBlue, Drawing2D.LinearGradientMode.Vertical), Brush), _
                    New SolidBrush(SystemColors.Control))
                e.Graphics.FillRectangle(b, r)
            End Using
        End If
        ' A font is built for each tab from the control's Font and disposed once the caption is
        ' drawn.
        Using f As New Font(Font, If(selected, FontStyle.Bold, FontStyle.Regular))
            TextRenderer.DrawText(e.Graphics, TabPages(e.Index).Text, f, r, _
                                  If(selected, Color.MidnightBlue, SystemColors.ControlText), _
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix)
        End Using
        MyBase.OnDrawItem(e)
    End Sub

End Class
