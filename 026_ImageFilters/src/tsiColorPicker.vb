Imports System.Collections.Generic

''' <summary>
''' A palette in a drop-down menu: the Colors as square swatches, eight to a row, the
''' SelectedColor framed. A click on a swatch selects its colour and raises ColorChanged.
''' </summary>
<System.ComponentModel.DefaultEvent("ColorChanged")> _
<System.ComponentModel.DesignerCategory("")>
<System.Windows.Forms.Design.ToolStripItemDesignerAvailability(System.Windows.Forms.Design.ToolStripItemDesignerAvailability.All)>
Public Class tsiColorPicker
    Inherits ToolStripDropDownItem

    Private Const Columns As Integer = 8
    Private ReadOnly SwatchSize As Integer

    Public Event ColorChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        MyBase.New()
        Using m As New ToolStripMenuItem
            SwatchSize = m.Height
        End Using
        MyBase.Size = MySize
    End Sub

    ''' <summary>The colours offered.</summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public Property Colors As List(Of Color)
        Get
            Return mc_Colors
        End Get
        Set(value As List(Of Color))
            mc_Colors = If(value, New List(Of Color))
            MyBase.Size = MySize
            Invalidate()
        End Set
    End Property
    Dim mc_Colors As New List(Of Color)

    ''' <summary>Always show as a dropdown: a click on a swatch leaves the menu open.</summary>
    <System.ComponentModel.DefaultValue(False)>
    Public Property Persistent As Boolean

    Public Property SelectedColor As Color
        Get
            Return mc_SelectedColor
        End Get
        Set(value As Color)
            If mc_SelectedColor = value Then Return
            mc_SelectedColor = value
            Invalidate()
            RaiseEvent ColorChanged(Me, EventArgs.Empty)
        End Set
    End Property
    Dim mc_SelectedColor As Color = Color.Black

    Private ReadOnly Property MySize() As Size
        Get
            Dim rows As Integer = Math.Max(1, (mc_Colors.Count + Columns - 1) \ Columns)
            Return New Size(Columns * SwatchSize, rows * SwatchSize)
        End Get
    End Property

    Public Overrides Property Size() As Size
        Get
            Return MySize
        End Get
        Set(ByVal value As Size)
            Return
        End Set
    End Property

    Public Overrides Function GetPreferredSize(ByVal constrainingSize As Size) As Size
        Return MySize
    End Function

    Public Overrides ReadOnly Property CanSelect() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property HasDropDownItems() As Boolean
        Get
            Return Persistent
        End Get
    End Property

    ''' <summary>The swatch rectangle of colour number i.</summary>
    Private Function Swatch(ByVal i As Integer) As Rectangle
        Return New Rectangle((i Mod Columns) * SwatchSize, (i \ Columns) * SwatchSize, SwatchSize, SwatchSize)
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        For i As Integer = 0 To mc_Colors.Count - 1
            Dim r As Rectangle = Swatch(i)
            r.Inflate(-2, -2)
            ' Transparent colours show over a checkerboard
            e.Graphics.FillRectangle(Brushes.White, r)
            e.Graphics.FillRectangle(Brushes.LightGray, r.X, r.Y, r.Width \ 2, r.Height \ 2)
            e.Graphics.FillRectangle(Brushes.LightGray, r.X + r.Width \ 2, r.Y + r.Height \ 2, r.Width - r.Width \ 2, r.Height - r.Height \ 2)
            Using b As New SolidBrush(mc_Colors(i))
                e.Graphics.FillRectangle(b, r)
            End Using
            e.Graphics.DrawRectangle(SystemPens.ControlDark, r)
            If mc_Colors(i).ToArgb() = mc_SelectedColor.ToArgb() Then
                r.Inflate(1, 1)
                Using p As New Pen(SystemColors.Highlight, 2)
                    e.Graphics.DrawRectangle(p, r)
                End Using
            End If
        Next
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        ' Taken from the pointer: Mono hands items the menu's mouse position, not their own
        Dim p As Point = Parent.PointToClient(Control.MousePosition)
        p.Offset(-Bounds.X, -Bounds.Y)
        For i As Integer = 0 To mc_Colors.Count - 1
            If Swatch(i).Contains(p) Then SelectedColor = mc_Colors(i)
        Next
        ' The base closes the menu on a mouse-up (under Mono also for an item with drop-down items)
        If Not Persistent Then MyBase.OnMouseUp(e)
    End Sub

End Class
