' Shows a grid that runs each image filter on every image in the assembly's embedded resources,
' plus any images the caller passes in. Each result is drawn beside its source together with how
' long the filter took. ShowDialog sizes the client area from the resource list and stores the
' extra images in a field. The Paint handler then reads the resources again, appends those extra
' images, and lays out one IconSize row per image and one IconSize column per filter.
Imports System.Drawing.Drawing2D

Public Class frmSimpleTest
    ''' <summary>
    ''' Caller-supplied images keyed by label. ShowDialog sets this and Form1_Paint draws them as
    ''' rows after the resource images. Nothing means no extra rows.
    ''' </summary>
    Private ExtraImages As Dictionary(Of String, Image)
    ''' <summary>
    ''' Edge length in pixels of every grid cell, so each image row is this tall and each filter
    ''' column is this wide.
    ''' </summary>
    Private Const IconSize As Integer = 64

    ''' <summary>
    ''' Sizes the form, then shows it modally. Height is one text line for the header plus one
    ''' IconSize row per image: with 5 resource images, 2 extra images and a 16 px text line, 16 + 7
    ''' * 64 = 464. At least one image resource is needed, because Max over an empty sequence throws
    ''' InvalidOperationException.
    ''' </summary>
    Public Overloads Sub ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window, Optional ByVal ExtraImages As Dictionary(Of String, Image) = Nothing)
        ' Reads the resource stream named after the executing assembly, keeps only Image entries
        ' and sorts them by key. Form1_Paint runs the same query, so the row count computed here
        ' matches the rows it draws.
        Dim _Items = From xItem In New System.Resources.ResourceReader(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & ".Resources.resources")).OfType(Of System.Collections.DictionaryEntry)() _
                     Order By xItem.Key _
                     Where TypeOf xItem.Value Is Drawing.Image
        ' Finds the widest label, with underscores shown as spaces, using the same rule as
        ' Form1_Paint so the image columns start at the same x. Only resource keys are measured
        ' here.
        Dim _LabelWidth As Integer = (From xItem In _Items Select TextRenderer.MeasureText(xItem.Key.ToString.Replace("_", " "), SystemFonts.DefaultFont).Width).Max()
        Dim _Height As Integer = TextRenderer.MeasureText(" ", SystemFonts.DefaultFont).Height
        _Height += _Items.Count * IconSize
        Me.ExtraImages = ExtraImages
        If Not (ExtraImages Is Nothing) Then _Height += ExtraImages.Count * IconSize
        Dim _Width As Integer = _LabelWidth
        ' 960 is 15 filter columns of IconSize (15 * 64), matching the 15 header names in
        ' Form1_Paint. Changing that list needs this number changed too.
        _Width += 960
        Me.ClientSize = New Size(_Width, _Height)
        MyBase.ShowDialog(owner)
    End Sub

    Private Sub frmSimpleTest_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

    End Sub

    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Starts as the header height and is advanced by IconSize after each drawn row, so it also
        ' serves as the top of the current row.
        Dim _TextHeight As Integer = TextRenderer.MeasureText(" ", SystemFonts.DefaultFont).Height
        ' Re-read on every paint, sorted the same way as in ShowDialog, so the client size set
        ' there fits these rows.
        Dim _ResourceItems As List(Of System.Collections.DictionaryEntry) = (From xItem In New System.Resources.ResourceReader(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & ".Resources.resources")).OfType(Of System.Collections.DictionaryEntry)() _
                                                                             Order By xItem.Key _
                                                                             Where TypeOf xItem.Value Is Image _
                                                                             Order By xItem.Key).ToList
        Dim _LabelWidth As Integer = (From xitem In _ResourceItems Select TextRenderer.MeasureText(xitem.Key.ToString.Replace("_", " "), SystemFonts.DefaultFont).Width).Max()
        e.Graphics.Clear(Color.FromKnownColor(KnownColor.Window))
        ' Builds a 16x16 tile with two 8x8 squares of black at alpha 31 in opposite corners. Tiled
        ' over the client area, it gives a checkerboard behind the results that shows where
        ' filters left pixels transparent.
        Using _Pattern As New Bitmap(16, 16)
            Using _PatternGraphics As Graphics = Graphics.FromImage(_Pattern),
                _Brush As SolidBrush = New SolidBrush(Color.FromArgb(31, Color.Black))
                _PatternGraphics.FillRectangle(_Brush, New Rectangle(0, 0, 8, 8))
                _PatternGraphics.FillRectangle(_Brush, New Rectangle(8, 8, 8, 8))
            End Using
            Using _TextureBrush As New TextureBrush(_Pattern)
                e.Graphics.FillRectangle(_TextureBrush, Me.ClientRectangle)
            End Using
        End Using
        ' Column headers. Name i is centred at x = _LabelWidth + i * IconSize, and "Normal" sits
        ' over the unfiltered source.
        Dim _Filters() As String = New String() {"Normal", "Invert", "GausianBlur", "Alpha", "GrayScale", "AlphaMask", "Brightness", "HSL", "Static", "DropShadow", "Emboss", "OilPainting", "TwoTone", "Fontify", "EdgeDetection"}
        For _X As Integer = LBound(_Filters) To UBound(_Filters)
            TextRenderer.DrawText(e.Graphics, _Filters(_X), SystemFonts.DefaultFont, New Rectangle(_LabelWidth + _X * IconSize, 0, IconSize, _TextHeight), Color.FromKnownColor(KnownColor.ControlText), TextFormatFlags.EndEllipsis Or TextFormatFlags.HorizontalCenter)
        Next
        ' Extra images are appended after the sorted resource entries, in dictionary order, so
        ' they appear as the last rows.
        If ExtraImages IsNot Nothing Then _
            _ResourceItems.AddRange(From xitem In ExtraImages _
                                    Select New System.Collections.DictionaryEntry(xitem.Key, xitem.Value))
        ' An entry whose value is not an Image draws nothing and does not advance _TextHeight. Its
        ' _Times list stays empty, so it gets no timing labels either.
        For Each xitem In _ResourceItems
            Dim _Times As New List(Of Integer)
            Dim _Image As Image = TryCast(xitem.Value, Image)
            If _Image IsNot Nothing Then
                Using _Brush As New SolidBrush(Color.FromKnownColor(KnownColor.ControlText))
                    Dim xSize As Size = TextRenderer.MeasureText(xitem.Key.ToString.Replace("_", " "), SystemFonts.DefaultFont)
                    ' Centres the label vertically in the row. For a 13 px label, y = _TextHeight
                    ' + (64 - 13) / 2 = _TextHeight + 25.5, rounded when converted to Integer.
                    TextRenderer.DrawText(e.Graphics, xitem.Key.ToString.Replace("_", " "), SystemFonts.DefaultFont, New Rectangle(0, _TextHeight + (IconSize - xSize.Height) / 2, _LabelWidth, xSize.Height), Color.FromKnownColor(KnownColor.ControlText), TextFormatFlags.EndEllipsis)
                End Using
                e.Graphics.DrawImage(_Image, New Rectangle(_LabelWidth, _TextHeight, IconSize, IconSize))
                ' Each block calls Clone on the source at IconSize, times only the filter call,
                ' and draws the result in its column. The x offsets are written as products: 128
                ' is column 2, 3 * 64 is column 3, 2 * 160 = 320 is column 5, 3.5 * 128 = 448 is
                ' column 7, and 7 * 128 = 896 is column 14, which ends at 960.
                Using _Bitmap As Bitmap = _Image.Clone(IconSize, IconSize)
                    Dim _StartTime As DateTime = Now
                    _Bitmap.Filters().Invert()
                    ' TotalMilliseconds is a Double, and adding it to a List(Of Integer) rounds it
                    ' to whole milliseconds, so a very fast filter shows 0ms.
                    _Times.Add(Now.Subtract(_StartTime).TotalMilliseconds)
                    e.Graphics.DrawImage(_Bitmap, New Rectangle(_LabelWidth + IconSize, _TextHeight, IconSize, IconSize))
                End Using
                Using _Bitmap As Bitmap = _Image.Clone(IconSize, IconSize)
                    Dim _StartTime As DateTime = Now
                    _Bitmap.Filters().GausianBlur(4)
                    _Times.Add(Now.Subtract(_StartTime).TotalMilliseconds)
                    ' Unlike the other results, this one is drawn at the bitmap's own size rather
                    ' than into an IconSize square.
                    e.Graphics.DrawImage(_Bitmap, _LabelWidth + 128, _TextHeight)
                End Using
                Using _Bitmap As Bitmap = _Image.Clone(IconSize, IconSize)
                    Dim _StartTime As DateTime = Now
                    _Bitmap.Filters().Alpha(127)
                    _Times.Add(Now.Subtract(_StartTime).TotalMilliseconds)
                    e.Graphics.DrawImage(_Bitmap, New Rectangle(_LabelWidth + 3 * 64, _TextHeight, IconSize, IconSize))
                End Using
                Using _Bitmap As Bitmap = _Image.Clone(IconSize, IconSize)
                    Dim _StartTime As DateTime = Now
                    _Bitmap.Filters().GrayScale()
                    _Times.Add(Now.Subtract(_StartTime).TotalMilliseconds)
                    e.Graphics.DrawImage(_Bitmap, New Rectangle(_LabelWidth + 2 * 128, _TextHeight, IconSize, IconSize))
                End Using
                Using _Bitmap As Bitmap = _Image.Clone(IconSize, IconSize)
                    Dim _StartTime As DateTime = Now
                    _Bitmap.Filters().AlphaMask(Drawing.Color.Black, Drawing.Color.Transparent)
                    _Times.Add(Now.Subtract(_StartTime).TotalMilliseconds)
                    e.Graphics.DrawImage(_Bitmap, New Rectangle(_LabelWidth + 2 * 160, _TextHeight, IconSize, IconSize))
                End Using
                Using _Bitmap As Bitmap = _Image.Clone(IconSize, IconSize)
                    Dim _StartTime As DateTime = Now
                    _Bitmap.Filters().Brightness(-0.5!)
                    _Times.Add(Now.Subtract(_StartTime).TotalMilliseconds)
                    e.Graphics.DrawImage(_Bitmap, New Rectangle(_LabelWidth + 3 * 128, _TextHeight, IconSize, IconSize))
                End Using
                Using _Bitmap As Bitmap = _Image.Clone(IconSize, IconSize)
                    Dim _StartTime As DateTime = Now
                    _Bitmap.Filters().HSL(-90.0!, 1.0!, 0.0!)
                    _Times.Add(Now.Subtract(_StartTime).TotalMilliseconds)
                    e.Graphics.DrawImage(_Bitmap, New Rectangle(_LabelWidth + 3.5 * 128, _TextHeight, IconSize, IconSize))
                End Using
                Using _Bitmap As Bitmap = _Image.Clone(IconSize, IconSize)
                    Dim _StartTime As DateTime = Now
                    _Bitmap.Filters().Static(4)
                    _Times.Add(Now.Subtract(_StartTime).TotalMilliseconds)
                    e.Graphics.DrawImage(_Bitmap, New Rectangle(_LabelWidth + 4 * 128, _TextHeight, IconSize, IconSize))
                End Using
                Using _Bitmap As Bitmap = _Image.Clone(IconSize, IconSize)
                    Dim _StartTime As DateTime = Now
                    _Bitmap.Filters().DropShadow(Color.FromArgb(127, Color.Black), New Point(4, 4), 4)
                    _Times.Add(Now.Subtract(_StartTime).TotalMilliseconds)
                    e.Graphics.DrawImage(_Bitmap, New Rectangle(_LabelWidth + 4 * 128 + 2 * 32, _TextHeight, IconSize, IconSize))
                End Using
                Using _Bitmap As Bitmap = _Image.Clone(IconSize, IconSize)
                    Dim _StartTime As DateTime = Now
                    _Bitmap.Filters().Emboss()
                    _Times.Add(Now.Subtract(_StartTime).TotalMilliseconds)
                    e.Graphics.DrawImage(_Bitmap, New Rectangle(_LabelWidth + 5 * 128, _TextHeight, IconSize, IconSize))
                End Using
                Using _Bitmap As Bitmap = _Image.Clone(IconSize, IconSize)
                    Dim _StartTime As DateTime = Now
                    _Bitmap.Filters().OilPainting(4, False)
                    _Times.Add(Now.Subtract(_StartTime).TotalMilliseconds)
                    e.Graphics.DrawImage(_Bitmap, New Rectangle(_LabelWidth + 5 * 128 + 64, _TextHeight, IconSize, IconSize))
                End Using
                Using _Bitmap As Bitmap = _Image.Clone(IconSize, IconSize)
                    Dim _StartTime As DateTime = Now
                    _Bitmap.Filters().TwoTone(128)
                    _Times.Add(Now.Subtract(_StartTime).TotalMilliseconds)
                    e.Graphics.DrawImage(_Bitmap, New Rectangle(_LabelWidth + 6 * 128, _TextHeight, IconSize, IconSize))
                End Using
                Using _Bitmap As Bitmap = _Image.Clone(IconSize, IconSize)
                    Dim _StartTime As DateTime = Now
                    ' The timing for this filter also includes creating and disposing the font.
                    Using _Font As New Font("Small Fonts", 4, FontStyle.Regular)
                        _Bitmap.Filters().Fontify(_Font, 16, False)
                    End Using
                    _Times.Add(Now.Subtract(_StartTime).TotalMilliseconds)
                    e.Graphics.DrawImage(_Bitmap, New Rectangle(_LabelWidth + 6 * 128 + 64, _TextHeight, IconSize, IconSize))
                End Using
                Using _Bitmap As Bitmap = _Image.Clone(IconSize, IconSize)
                    Dim _StartTime As DateTime = Now
                    _Bitmap.Filters().EdgeDetection()
                    _Times.Add(Now.Subtract(_StartTime).TotalMilliseconds)
                    e.Graphics.DrawImage(_Bitmap, New Rectangle(_LabelWidth + 7 * 128, _TextHeight, IconSize, IconSize))
                End Using
                ' Moves to the bottom of the row just drawn before the timing labels below, which
                ' are aligned to that edge.
                _TextHeight += IconSize
            End If
            ' _Times(i) belongs to header column i + 1, because column 0 holds the unfiltered
            ' source. The order follows the _Times.Add calls above.
            For _X As Integer = 0 To _Times.Count - 1
                Using _Path As GraphicsPath = GetStringPath(_Times(_X) & "ms", SystemFonts.DefaultFont, 0, 0, 1, e.Graphics)
                    With _Path.GetBounds.Size
                        ' The 16 px padding leaves 8 px on each side for the widened, blurred halo
                        ' around the text.
                        Using xImage As New Bitmap(CInt(.Width + 16), CInt(.Height + 16))
                            Using _Destination As Graphics = Graphics.FromImage(xImage)
                                _Destination.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                                Using _Widened As GraphicsPath = New GraphicsPath
                                    _Widened.AddPath(_Path, False)
                                    ' Shifts drawing so the path's bounding box starts at (8, 8)
                                    ' inside the padded bitmap.
                                    _Destination.TranslateTransform(8 - _Path.GetBounds.X, 8 - _Path.GetBounds.Y)
                                    ' The clone is taken before Widen, which changes the path in
                                    ' place. It keeps the plain glyph outline for the black text.
                                    Using _Clone As GraphicsPath = CType(_Widened.Clone, GraphicsPath)
                                        Using _Pen As New Pen(Color.Black, 4)
                                            _Widened.Widen(_Pen)
                                        End Using
                                        _Destination.FillPath(Brushes.White, _Widened)
                                        ' Blurring after the white fill but before the black text
                                        ' softens only the halo and leaves the text itself sharp.
                                        xImage.Filters().GausianBlur(4)
                                        _Destination.FillPath(Brushes.Black, _Clone)
                                    End Using
                                End Using
                            End Using
                            ' Centres the label in its column and places its bottom on the row's
                            ' bottom edge: x = _LabelWidth + (i + 1) * 64 + (64 - width) / 2. For
                            ' a 40 px wide label in column 1 (i = 0), the offset is 64 + 12 = 76.
                            e.Graphics.DrawImage(xImage, CInt(_LabelWidth + (_X + 1) * IconSize + (IconSize - xImage.Width) / 2), _TextHeight - xImage.Height)
                        End Using
                    End With
                End Using
            Next

        Next
    End Sub
End Class
