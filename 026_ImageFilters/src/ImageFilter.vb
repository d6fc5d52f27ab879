Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

''' <summary>
''' The filters of one bitmap. Each filter changes the bitmap's pixels in place and raises
''' FilterStarted before and FilterFinished after its work; a handler finds the filter's name two
''' frames up its call stack (handler, raiser, filter), so the raisers and filters are never inlined.
''' </summary>
Public Class ImageFilter

    Public Event FilterStarted(ByVal sender As Object, ByVal e As EventArgs)
    Public Event FilterFinished(ByVal sender As Object, ByVal e As EventArgs)

    Private ReadOnly mc_Bitmap As Bitmap

    Public Sub New(ByVal Bitmap As Bitmap)
        mc_Bitmap = Bitmap
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)> _
    Private Sub OnFilterStarted()
        RaiseEvent FilterStarted(Me, EventArgs.Empty)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)> _
    Private Sub OnFilterFinished()
        RaiseEvent FilterFinished(Me, EventArgs.Empty)
    End Sub

#Region "Pixel access"

    ''' <summary>True when the bitmap's pixels are 32-bit ARGB, the layout the filters work on.</summary>
    Public Shared Function SupportsLockBits(ByVal Bitmap As Bitmap) As Boolean
        Return Bitmap.PixelFormat = PixelFormat.Format32bppArgb
    End Function

    ''' <summary>Replaces the bitmap with a 32-bit ARGB copy of it.</summary>
    Public Shared Sub ConvertToSupportLockBits(ByRef Bitmap As Bitmap)
        Dim converted As New Bitmap(Bitmap.Width, Bitmap.Height, PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(converted)
            g.DrawImageUnscaled(Bitmap, 0, 0)
        End Using
        Bitmap.Dispose()
        Bitmap = converted
    End Sub

    ''' <summary>The pixels as B, G, R, A bytes, row after row (stride = width * 4).</summary>
    Private Function ReadPixels() As Byte()
        Dim data As BitmapData = mc_Bitmap.LockBits(New Rectangle(0, 0, mc_Bitmap.Width, mc_Bitmap.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        Dim px(mc_Bitmap.Width * mc_Bitmap.Height * 4 - 1) As Byte
        For y As Integer = 0 To mc_Bitmap.Height - 1
            Marshal.Copy(data.Scan0 + y * data.Stride, px, y * mc_Bitmap.Width * 4, mc_Bitmap.Width * 4)
        Next
        mc_Bitmap.UnlockBits(data)
        Return px
    End Function

    Private Sub WritePixels(ByVal px As Byte())
        Dim data As BitmapData = mc_Bitmap.LockBits(New Rectangle(0, 0, mc_Bitmap.Width, mc_Bitmap.Height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
        For y As Integer = 0 To mc_Bitmap.Height - 1
            Marshal.Copy(px, y * mc_Bitmap.Width * 4, data.Scan0 + y * data.Stride, mc_Bitmap.Width * 4)
        Next
        mc_Bitmap.UnlockBits(data)
    End Sub

    Private Shared Function Clamp(ByVal v As Double) As Byte
        Return CByte(Math.Max(0, Math.Min(255, Math.Round(v))))
    End Function

    Private Shared Function Luminance(ByVal px As Byte(), ByVal i As Integer) As Double
        Return 0.299 * px(i + 2) + 0.587 * px(i + 1) + 0.114 * px(i)
    End Function

#End Region

#Region "Filters"

    ''' <summary>Each colour channel becomes 255 minus itself; alpha stays.</summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Sub Invert()
        OnFilterStarted()
        Dim px As Byte() = ReadPixels()
        For i As Integer = 0 To px.Length - 1 Step 4
            px(i) = CByte(255 - px(i)) : px(i + 1) = CByte(255 - px(i + 1)) : px(i + 2) = CByte(255 - px(i + 2))
        Next
        WritePixels(px)
        OnFilterFinished()
    End Sub

    ''' <summary>Each pixel becomes the grey of its luminance (0.299 R + 0.587 G + 0.114 B).</summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Sub GrayScale()
        OnFilterStarted()
        Dim px As Byte() = ReadPixels()
        For i As Integer = 0 To px.Length - 1 Step 4
            Dim l As Byte = Clamp(Luminance(px, i))
            px(i) = l : px(i + 1) = l : px(i + 2) = l
        Next
        WritePixels(px)
        OnFilterFinished()
    End Sub

    ''' <summary>Relief in grey: the luminance's rise towards the lower right on a mid-grey ground.</summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Sub Emboss()
        OnFilterStarted()
        Dim w As Integer = mc_Bitmap.Width, h As Integer = mc_Bitmap.Height
        Dim px As Byte() = ReadPixels()
        Dim lum(w * h - 1) As Double
        For i As Integer = 0 To lum.Length - 1
            lum(i) = Luminance(px, i * 4)
        Next
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                Dim xm As Integer = Math.Max(0, x - 1), xp As Integer = Math.Min(w - 1, x + 1)
                Dim ym As Integer = Math.Max(0, y - 1), yp As Integer = Math.Min(h - 1, y + 1)
                Dim v As Byte = Clamp(128 + lum(y * w + xp) + lum(yp * w + x) + lum(yp * w + xp) - lum(y * w + xm) - lum(ym * w + x) - lum(ym * w + xm))
                Dim i As Integer = (y * w + x) * 4
                px(i) = v : px(i + 1) = v : px(i + 2) = v
            Next
        Next
        WritePixels(px)
        OnFilterFinished()
    End Sub

    ''' <summary>Sobel edges of the luminance: edges bright on black.</summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Sub EdgeDetection()
        OnFilterStarted()
        Dim w As Integer = mc_Bitmap.Width, h As Integer = mc_Bitmap.Height
        Dim px As Byte() = ReadPixels()
        Dim lum(w * h - 1) As Double
        For i As Integer = 0 To lum.Length - 1
            lum(i) = Luminance(px, i * 4)
        Next
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                Dim xm As Integer = Math.Max(0, x - 1), xp As Integer = Math.Min(w - 1, x + 1)
                Dim ym As Integer = Math.Max(0, y - 1), yp As Integer = Math.Min(h - 1, y + 1)
                Dim gx As Double = lum(ym * w + xp) + 2 * lum(y * w + xp) + lum(yp * w + xp) - lum(ym * w + xm) - 2 * lum(y * w + xm) - lum(yp * w + xm)
                Dim gy As Double = lum(yp * w + xm) + 2 * lum(yp * w + x) + lum(yp * w + xp) - lum(ym * w + xm) - 2 * lum(ym * w + x) - lum(ym * w + xp)
                Dim v As Byte = Clamp(Math.Sqrt(gx * gx + gy * gy))
                Dim i As Integer = (y * w + x) * 4
                px(i) = v : px(i + 1) = v : px(i + 2) = v
            Next
        Next
        WritePixels(px)
        OnFilterFinished()
    End Sub

    ''' <summary>Scales each pixel's alpha by Amount / 255 (255 leaves it, 0 makes it clear).</summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Sub Alpha(ByVal Amount As Byte)
        OnFilterStarted()
        Dim px As Byte() = ReadPixels()
        For i As Integer = 3 To px.Length - 1 Step 4
            px(i) = CByte(CInt(px(i)) * Amount \ 255)
        Next
        WritePixels(px)
        OnFilterFinished()
    End Sub

    ''' <summary>
    ''' Makes pixels near AlphaColor transparent and keeps pixels near SolidColor opaque: a pixel's
    ''' place on the line from AlphaColor to SolidColor (by R, G, B) scales its alpha.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Sub AlphaMask(ByVal AlphaColor As Color, ByVal SolidColor As Color)
        OnFilterStarted()
        Dim dr As Double = CInt(SolidColor.R) - AlphaColor.R, dg As Double = CInt(SolidColor.G) - AlphaColor.G, db As Double = CInt(SolidColor.B) - AlphaColor.B
        Dim len2 As Double = dr * dr + dg * dg + db * db
        Dim px As Byte() = ReadPixels()
        For i As Integer = 0 To px.Length - 1 Step 4
            Dim t As Double = 1
            If len2 > 0 Then t = Math.Max(0, Math.Min(1, ((CInt(px(i + 2)) - AlphaColor.R) * dr + (CInt(px(i + 1)) - AlphaColor.G) * dg + (CInt(px(i)) - AlphaColor.B) * db) / len2))
            px(i + 3) = Clamp(px(i + 3) * t)
        Next
        WritePixels(px)
        OnFilterFinished()
    End Sub

    ''' <summary>Adds Amount (-1 to 1) of full scale to each colour channel.</summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Sub Brightness(ByVal Amount As Single)
        OnFilterStarted()
        Dim px As Byte() = ReadPixels()
        Dim add As Double = Amount * 255
        For i As Integer = 0 To px.Length - 1 Step 4
            px(i) = Clamp(px(i) + add) : px(i + 1) = Clamp(px(i + 1) + add) : px(i + 2) = Clamp(px(i + 2) + add)
        Next
        WritePixels(px)
        OnFilterFinished()
    End Sub

    ''' <summary>Television static: each pixel is lightened or darkened at random by up to Amount * 16.</summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Sub [Static](ByVal Amount As Integer)
        OnFilterStarted()
        Dim rnd As New Random()
        Dim px As Byte() = ReadPixels()
        For i As Integer = 0 To px.Length - 1 Step 4
            Dim n As Integer = rnd.Next(-Amount * 16, Amount * 16 + 1)
            px(i) = Clamp(px(i) + n) : px(i + 1) = Clamp(px(i + 1) + n) : px(i + 2) = Clamp(px(i + 2) + n)
        Next
        WritePixels(px)
        OnFilterFinished()
    End Sub

    ''' <summary>
    ''' Gaussian blur of all four channels over Radius pixels each side (sigma = Radius / 2),
    ''' weighted by alpha so clear pixels do not darken their neighbours.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Sub GausianBlur(ByVal Radius As Integer)
        OnFilterStarted()
        Dim w As Integer = mc_Bitmap.Width, h As Integer = mc_Bitmap.Height
        Radius = Math.Max(1, Radius)
        Dim sigma As Double = Math.Max(0.5, Radius / 2)
        Dim k(2 * Radius) As Double
        For i As Integer = -Radius To Radius
            k(i + Radius) = Math.Exp(-i * i / (2 * sigma * sigma))
        Next
        Dim px As Byte() = ReadPixels()
        ' Premultiplied channels, blurred across then down
        Dim a(w * h * 4 - 1) As Double
        For i As Integer = 0 To w * h - 1
            Dim al As Double = px(i * 4 + 3) / 255
            a(i * 4) = px(i * 4) * al : a(i * 4 + 1) = px(i * 4 + 1) * al : a(i * 4 + 2) = px(i * 4 + 2) * al : a(i * 4 + 3) = px(i * 4 + 3)
        Next
        a = BlurPass(a, w, h, k, Radius, True)
        a = BlurPass(a, w, h, k, Radius, False)
        For i As Integer = 0 To w * h - 1
            Dim al As Double = a(i * 4 + 3)
            For c As Integer = 0 To 2
                px(i * 4 + c) = If(al > 0, Clamp(a(i * 4 + c) * 255 / al), CByte(0))
            Next
            px(i * 4 + 3) = Clamp(al)
        Next
        WritePixels(px)
        OnFilterFinished()
    End Sub

    Private Shared Function BlurPass(ByVal src As Double(), ByVal w As Integer, ByVal h As Integer, ByVal k As Double(), ByVal r As Integer, ByVal across As Boolean) As Double()
        Dim dst(src.Length - 1) As Double
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                Dim sum(3) As Double, wsum As Double = 0
                For j As Integer = -r To r
                    Dim sx As Integer = If(across, x + j, x), sy As Integer = If(across, y, y + j)
                    If sx < 0 OrElse sy < 0 OrElse sx >= w OrElse sy >= h Then Continue For
                    Dim o As Integer = (sy * w + sx) * 4
                    For c As Integer = 0 To 3
                        sum(c) += src(o + c) * k(j + r)
                    Next
                    wsum += k(j + r)
                Next
                For c As Integer = 0 To 3
                    dst((y * w + x) * 4 + c) = sum(c) / wsum
                Next
            Next
        Next
        Return dst
    End Function

    ''' <summary>
    ''' Shrinks the picture to leave room for its shadow, then lays under it the picture's outline
    ''' moved by Offset, blurred over Blur pixels and painted in ShadowColor (its alpha included).
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Sub DropShadow(ByVal ShadowColor As Color, ByVal Offset As Point, ByVal Blur As Integer)
        OnFilterStarted()
        Dim w As Integer = mc_Bitmap.Width, h As Integer = mc_Bitmap.Height
        Dim inner As New Rectangle(Math.Max(0, -Offset.X) + Blur, Math.Max(0, -Offset.Y) + Blur, Math.Max(1, w - Math.Abs(Offset.X) - 2 * Blur), Math.Max(1, h - Math.Abs(Offset.Y) - 2 * Blur))
        Using picture As New Bitmap(w, h, PixelFormat.Format32bppArgb), shadow As New Bitmap(w, h, PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(picture)
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                g.DrawImage(mc_Bitmap, inner)
            End Using
            ' The shadow: the picture's alpha in the shadow colour, moved and blurred
            Dim sp As New ImageFilter(shadow)
            Dim src As Byte() = New ImageFilter(picture).ReadPixels(), dst(src.Length - 1) As Byte
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    Dim sx As Integer = x - Offset.X, sy As Integer = y - Offset.Y
                    If sx < 0 OrElse sy < 0 OrElse sx >= w OrElse sy >= h Then Continue For
                    Dim i As Integer = (y * w + x) * 4
                    dst(i) = ShadowColor.B : dst(i + 1) = ShadowColor.G : dst(i + 2) = ShadowColor.R
                    dst(i + 3) = CByte(CInt(src((sy * w + sx) * 4 + 3)) * ShadowColor.A \ 255)
                Next
            Next
            sp.WritePixels(dst)
            If Blur > 0 Then sp.GausianBlur(Blur)
            Using g As Graphics = Graphics.FromImage(mc_Bitmap)
                g.Clear(Color.Transparent)
                g.DrawImageUnscaled(shadow, 0, 0)
                g.DrawImageUnscaled(picture, 0, 0)
            End Using
        End Using
        OnFilterFinished()
    End Sub

    ''' <summary>
    ''' Turns hue by Hue degrees and moves saturation and luminance by Saturation and Luminance
    ''' (-1 to 1: towards none at -1, towards full at 1).
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Sub HSL(ByVal Hue As Single, ByVal Saturation As Single, ByVal Luminance As Single)
        OnFilterStarted()
        Dim px As Byte() = ReadPixels()
        For i As Integer = 0 To px.Length - 1 Step 4
            Dim c As Color = Color.FromArgb(px(i + 2), px(i + 1), px(i))
            Dim hh As Double = (c.GetHue() + Hue) Mod 360
            If hh < 0 Then hh += 360
            Dim ss As Double = MoveTowards(c.GetSaturation(), Saturation)
            Dim ll As Double = MoveTowards(c.GetBrightness(), Luminance)
            Dim q As Double = If(ll < 0.5, ll * (1 + ss), ll + ss - ll * ss), p As Double = 2 * ll - q
            px(i + 2) = Clamp(255 * HueToRgb(p, q, hh / 360 + 1 / 3.0))
            px(i + 1) = Clamp(255 * HueToRgb(p, q, hh / 360))
            px(i) = Clamp(255 * HueToRgb(p, q, hh / 360 - 1 / 3.0))
        Next
        WritePixels(px)
        OnFilterFinished()
    End Sub

    Private Shared Function MoveTowards(ByVal v As Double, ByVal amount As Double) As Double
        Return If(amount >= 0, v + (1 - v) * Math.Min(1, amount), v * (1 + Math.Max(-1, amount)))
    End Function

    Private Shared Function HueToRgb(ByVal p As Double, ByVal q As Double, ByVal t As Double) As Double
        If t < 0 Then t += 1
        If t > 1 Then t -= 1
        If t < 1 / 6.0 Then Return p + (q - p) * 6 * t
        If t < 0.5 Then Return q
        If t < 2 / 3.0 Then Return p + (q - p) * (2 / 3.0 - t) * 6
        Return p
    End Function

    ''' <summary>
    ''' Oil painting: each pixel takes the mean colour of the most common of 20 brightness levels
    ''' within Radius pixels; with IncludeAlpha its alpha is averaged the same way, else it stays.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Sub OilPainting(ByVal Radius As Integer, ByVal IncludeAlpha As Boolean)
        OnFilterStarted()
        Const Levels As Integer = 20
        Dim w As Integer = mc_Bitmap.Width, h As Integer = mc_Bitmap.Height
        Dim src As Byte() = ReadPixels(), dst As Byte() = CType(src.Clone(), Byte())
        Dim lvl(w * h - 1) As Integer
        For i As Integer = 0 To lvl.Length - 1
            lvl(i) = CInt(Luminance(src, i * 4) * (Levels - 1) / 255)
        Next
        Dim count(Levels - 1) As Integer, sum(Levels - 1, 3) As Integer
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                Array.Clear(count, 0, Levels) : Array.Clear(sum, 0, sum.Length)
                For sy As Integer = Math.Max(0, y - Radius) To Math.Min(h - 1, y + Radius)
                    For sx As Integer = Math.Max(0, x - Radius) To Math.Min(w - 1, x + Radius)
                        Dim n As Integer = sy * w + sx, l As Integer = lvl(n)
                        count(l) += 1
                        For c As Integer = 0 To 3
                            sum(l, c) += src(n * 4 + c)
                        Next
                    Next
                Next
                Dim best As Integer = 0
                For l As Integer = 1 To Levels - 1
                    If count(l) > count(best) Then best = l
                Next
                Dim i As Integer = (y * w + x) * 4
                For c As Integer = 0 To If(IncludeAlpha, 3, 2)
                    dst(i + c) = CByte(sum(best, c) \ count(best))
                Next
            Next
        Next
        WritePixels(dst)
        OnFilterFinished()
    End Sub

    ''' <summary>Black where the luminance is below Threshold (0 to 255), white from it up.</summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Sub TwoTone(ByVal Threshold As Integer)
        OnFilterStarted()
        Dim px As Byte() = ReadPixels()
        For i As Integer = 0 To px.Length - 1 Step 4
            Dim v As Byte = If(Luminance(px, i) >= Threshold, CByte(255), CByte(0))
            px(i) = v : px(i + 1) = v : px(i + 2) = v
        Next
        WritePixels(px)
        OnFilterFinished()
    End Sub

    ''' <summary>
    ''' Redraws the picture as text: one character of Font per cell, chosen by the cell's darkness
    ''' (darker cells take denser characters), on white. With Colorize the characters take the
    ''' cell's colour, reduced to ColorCount levels per channel; else they are black.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> _
    Public Sub Fontify(ByVal Font As Font, ByVal ColorCount As Integer, ByVal Colorize As Boolean)
        OnFilterStarted()
        Const Ramp As String = " .:-=+*#%@"
        Dim w As Integer = mc_Bitmap.Width, h As Integer = mc_Bitmap.Height
        Dim px As Byte() = ReadPixels()
        Dim steps As Integer = Math.Max(2, ColorCount)
        Using g As Graphics = Graphics.FromImage(mc_Bitmap)
            Dim cell As SizeF = g.MeasureString("@", Font, PointF.Empty, StringFormat.GenericTypographic)
            Dim cw As Integer = Math.Max(2, CInt(cell.Width)), ch As Integer = Math.Max(2, CInt(cell.Height))
            g.Clear(Color.White)
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            For cy As Integer = 0 To h - 1 Step ch
                For cx As Integer = 0 To w - 1 Step cw
                    Dim r As Long = 0, gg As Long = 0, b As Long = 0, n As Integer = 0
                    For y As Integer = cy To Math.Min(h, cy + ch) - 1
                        For x As Integer = cx To Math.Min(w, cx + cw) - 1
                            Dim i As Integer = (y * w + x) * 4
                            b += px(i) : gg += px(i + 1) : r += px(i + 2) : n += 1
                        Next
                    Next
                    Dim avg As Color = Color.FromArgb(CInt(r \ n), CInt(gg \ n), CInt(b \ n))
                    Dim dark As Double = 1 - (0.299 * avg.R + 0.587 * avg.G + 0.114 * avg.B) / 255
                    Dim ch2 As Char = Ramp(Math.Min(Ramp.Length - 1, CInt(dark * (Ramp.Length - 1))))
                    Dim ink As Color = Color.Black
                    If Colorize Then ink = Color.FromArgb(Quantize(avg.R, steps), Quantize(avg.G, steps), Quantize(avg.B, steps))
                    Using br As New SolidBrush(ink)
                        g.DrawString(ch2, Font, br, cx, cy, StringFormat.GenericTypographic)
                    End Using
                Next
            Next
        End Using
        OnFilterFinished()
    End Sub

    Private Shared Function Quantize(ByVal v As Integer, ByVal steps As Integer) As Integer
        Return CInt(Math.Round(Math.Round(v * (steps - 1) / 255.0) * 255.0 / (steps - 1)))
    End Function

#End Region

End Class

''' <summary>
''' The Filters() extension: one ImageFilter per bitmap, so handlers attached to a bitmap's filters
''' hear every filter later run on that bitmap.
''' </summary>
Public Module ext_ImageFilters

    Private ReadOnly FilterTable As New ConditionalWeakTable(Of Bitmap, ImageFilter)

    <Extension()> _
    Public Function Filters(ByVal Bitmap As Bitmap) As ImageFilter
        Return FilterTable.GetValue(Bitmap, Function(b) New ImageFilter(b))
    End Function

End Module
