Imports System.Drawing.Drawing2D

''' <summary>
''' Drawing helpers shared by the forms and menu items: fitting a rectangle into another, colour
''' arithmetic and text outlines.
''' </summary>
Public Module DrawingFunctions

    ''' <summary>How a source rectangle is fitted into a target.</summary>
    Public Enum BestFitStyle
        ''' <summary>Scaled up or down, keeping its aspect ratio, to the largest size that fits; centred.</summary>
        Stretch
    End Enum

    ''' <summary>
    ''' The rectangle the source takes inside the target, e.g. a 200 x 100 source in a 48 x 48 target
    ''' gives 48 x 24 at (0, 12).
    ''' </summary>
    Public Function GetBestFitRect(ByVal Target As RectangleF, ByVal Source As RectangleF, ByVal Style As BestFitStyle) As RectangleF
        Dim scale As Single = Math.Min(Target.Width / Source.Width, Target.Height / Source.Height)
        Dim w As Single = Source.Width * scale, h As Single = Source.Height * scale
        Return New RectangleF(Target.X + (Target.Width - w) / 2, Target.Y + (Target.Height - h) / 2, w, h)
    End Function

    ''' <summary>The colour with the given alpha (0 to 255).</summary>
    Public Function AlphaColor(ByVal Color As Color, ByVal Alpha As Integer) As Color
        Return Drawing.Color.FromArgb(Alpha, Color)
    End Function

    ''' <summary>
    ''' Mixes Amount (0 to 255) of the second colour into the first: 0 gives the first, 255 the second.
    ''' </summary>
    Public Function BlendColor(ByVal Color1 As Color, ByVal Color2 As Color, ByVal Amount As Integer) As Color
        Dim f As Double = Amount / 255
        Return Drawing.Color.FromArgb(CInt(Color1.A + (CInt(Color2.A) - Color1.A) * f), CInt(Color1.R + (CInt(Color2.R) - Color1.R) * f), _
                                      CInt(Color1.G + (CInt(Color2.G) - Color1.G) * f), CInt(Color1.B + (CInt(Color2.B) - Color1.B) * f))
    End Function

    ''' <summary>The outline of a text in a font, at the origin, sized for the graphics' resolution.</summary>
    Public Function StringToPath(ByVal g As Graphics, ByVal Text As String, ByVal Font As Font) As GraphicsPath
        Return GetStringPath(Text, Font, 0, 0, 1, g)
    End Function

    ''' <summary>
    ''' The outline of a text in a font at (X, Y), its size multiplied by Scale, sized for the
    ''' graphics' resolution.
    ''' </summary>
    Public Function GetStringPath(ByVal Text As String, ByVal Font As Font, ByVal X As Single, ByVal Y As Single, ByVal Scale As Single, ByVal g As Graphics) As GraphicsPath
        Dim path As New GraphicsPath()
        Dim emSize As Single = Font.SizeInPoints * g.DpiY / 72 * Scale
        path.AddString(Text, Font.FontFamily, CInt(Font.Style), emSize, New PointF(X, Y), StringFormat.GenericTypographic)
        Return path
    End Function

End Module
