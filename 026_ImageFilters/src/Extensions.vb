Imports System.Drawing, System.Drawing.Drawing2D

Public Module Extensions

    ''' <summary>
    ''' Generates a new image using high interpolation.
    ''' </summary>
    ''' <param name="Width">The width to scale to.</param>
    ''' <param name="Height">The height to scale to.</param>
    ''' <remarks>This is just a simple and quick function for creating previews. It is not for general use.</remarks>
    <System.Runtime.CompilerServices.Extension()>
    Public Function Clone(b As Image, Width As Integer, Height As Integer) As Bitmap

        ' The new bitmap is sized exactly as asked. A zero or negative Width or Height makes the
        ' Bitmap constructor throw.
        Dim Result As New Bitmap(Width, Height)
        Using g = Graphics.FromImage(Result)

            g.InterpolationMode = InterpolationMode.High
            ' The whole source is stretched to fill the target, so the aspect ratio is not kept.
            g.DrawImage(b, New Rectangle(0, 0, Result.Width, Result.Height))

        End Using

        ' The caller owns the returned bitmap and must dispose it.
        Return Result

    End Function

    ''' <summary>
    ''' Generates a new image using high interpolation.
    ''' </summary>
    ''' <param name="Size">The size to scale to.</param>
    ''' <remarks>This is just a simple and quick function for creating previews. It is not for general use.</remarks>
    <System.Runtime.CompilerServices.Extension()>
    Public Function Clone(b As Image, Size As Size) As Bitmap

        Return Clone(b, Size.Width, Size.Height)

    End Function


End Module
