Imports System.IO
Imports ImageFilters

Public Class ImageFiltersTests

    ''' <summary>
    ''' Builds a size-by-size bitmap (8 by 8 unless given) filled with one colour, so every pixel
    ''' starts equal and one sample point such as (3,3) shows a filter's effect.
    ''' </summary>
    Private Shared Function Solid(ByVal c As Color, Optional ByVal size As Integer = 8) As Bitmap
        Dim b As New Bitmap(size, size)
        Using g As Graphics = Graphics.FromImage(b)
            g.Clear(c)
        End Using
        Return b
    End Function

    <Fact>
    Public Sub EachFilterChangesThePixelsAsItShould()
        ' Invert turns each channel c into 255 − c: (10, 20, 30) becomes (245, 235, 225).
        Dim b As Bitmap = Solid(Color.FromArgb(10, 20, 30))
        b.Filters.Invert()
        Assert.Equal(Color.FromArgb(245, 235, 225).ToArgb(), b.GetPixel(3, 3).ToArgb())
        ' Pure red comes out as 76 on all three channels, so the result is one gray and not just
        ' the red channel copied.
        b = Solid(Color.Red) : b.Filters.GrayScale()
        Assert.Equal(Color.FromArgb(76, 76, 76).ToArgb(), b.GetPixel(3, 3).ToArgb())
        ' A flat picture has no relief to emboss, so every pixel ends as middle gray 128.
        b = Solid(Color.Olive) : b.Filters.Emboss()
        Assert.Equal(Color.FromArgb(128, 128, 128).ToArgb(), b.GetPixel(3, 3).ToArgb())
        ' A single white dot on black: its left neighbour (2,3) becomes a full-strength edge,
        ' while the far corner (7,7) stays black.
        b = Solid(Color.Black) : b.SetPixel(3, 3, Color.White) : b.Filters.EdgeDetection()
        Assert.Equal(255, CInt(b.GetPixel(2, 3).R)) : Assert.Equal(0, CInt(b.GetPixel(7, 7).R))
        b = Solid(Color.Blue) : b.Filters.Alpha(127)
        Assert.Equal(127, CInt(b.GetPixel(3, 3).A))
        ' Pixels of the first colour (white) become fully transparent, and the one black pixel at
        ' (0,0) stays opaque at 255.
        b = Solid(Color.White) : b.SetPixel(0, 0, Color.Black) : b.Filters.AlphaMask(Color.White, Color.Black)
        Assert.Equal(0, CInt(b.GetPixel(3, 3).A)) : Assert.Equal(255, CInt(b.GetPixel(0, 0).A))
        ' The results fit a shift of −0.5 × 255 = −127.5 rather than a halving: red 200 − 127.5 =
        ' 72.5, which rounds to 72 or 73, and green 100 − 127.5 is below zero, so it clamps to 0.
        b = Solid(Color.FromArgb(200, 100, 30)) : b.Filters.Brightness(-0.5F)
        Assert.InRange(CInt(b.GetPixel(3, 3).R), 72, 73) : Assert.Equal(0, CInt(b.GetPixel(3, 3).G))
        ' Color.Gray is 128 on each channel; the noise must make the 64 pixels differ while
        ' keeping every value within 64 of 128.
        b = Solid(Color.Gray) : b.Filters.Static(4)
        Dim grays = (From i In Enumerable.Range(0, 64) Select CInt(b.GetPixel(i Mod 8, i \ 8).R)).ToList()
        Assert.True(grays.Distinct().Count() > 1) : Assert.InRange(grays.Min(), 128 - 64, 128) : Assert.InRange(grays.Max(), 128, 128 + 64)
        ' Blurring spreads the white dot: its centre is no longer pure white or pure black, and
        ' its right neighbour gets some light.
        b = Solid(Color.Black) : b.SetPixel(3, 3, Color.White) : b.Filters.GausianBlur(2)
        Assert.InRange(CInt(b.GetPixel(3, 3).R), 1, 254) : Assert.True(b.GetPixel(4, 3).R > 0)
        ' Turning the hue by 120 degrees with saturation and lightness unchanged takes pure red to
        ' pure green (Lime).
        b = Solid(Color.Red) : b.Filters.HSL(120, 0, 0)
        Assert.Equal(Color.Lime.ToArgb(), b.GetPixel(3, 3).ToArgb())
        ' A lone yellow pixel surrounded by navy takes on the navy of its neighbourhood.
        b = Solid(Color.Navy) : b.SetPixel(3, 3, Color.Yellow) : b.Filters.OilPainting(2, False)
        Assert.Equal(Color.Navy.ToArgb(), b.GetPixel(3, 3).ToArgb())
        ' With threshold 128, gray 90 falls below it and becomes black, and 200 lies above it and
        ' becomes white.
        b = Solid(Color.FromArgb(90, 90, 90)) : b.SetPixel(0, 0, Color.FromArgb(200, 200, 200)) : b.Filters.TwoTone(128)
        Assert.Equal(Color.Black.ToArgb(), b.GetPixel(3, 3).ToArgb()) : Assert.Equal(Color.White.ToArgb(), b.GetPixel(0, 0).ToArgb())
        ' The 20-pixel white picture is shrunk to make room for a shadow offset by (3,3): (5,5) is
        ' still the picture, (18,18) is the dark and partly opaque shadow, and the bottom-left
        ' corner (0,19) lies outside both, so it is transparent.
        b = Solid(Color.White, 20) : b.Filters.DropShadow(Color.FromArgb(255, Color.Black), New Point(3, 3), 1)
        Assert.Equal(Color.White.ToArgb(), b.GetPixel(5, 5).ToArgb())       ' the picture, shrunk
        Assert.True(b.GetPixel(18, 18).A > 0 AndAlso b.GetPixel(18, 18).R < 128)   ' its shadow below right
        Assert.Equal(0, CInt(b.GetPixel(0, 19).A))
        b = Solid(Color.Black, 40)
        Using f As New Font(FontFamily.GenericMonospace, 16, FontStyle.Regular, GraphicsUnit.Pixel)
            ' The font is disposed right after the call, so Fontify must finish with it before
            ' returning.
            b.Filters.Fontify(f, 255, False)
        End Using
        ' The 40 by 40 picture is read row by row, with i Mod 40 as x and i \ 40 as y; pure white
        ' background plus some values under 100 show that glyphs were drawn.
        Dim ink = (From i In Enumerable.Range(0, 1600) Select b.GetPixel(i Mod 40, i \ 40).R).ToList()
        Assert.Contains(CByte(255), ink) : Assert.True(ink.Min() < 100)   ' dark glyphs on white
    End Sub

    <Fact>
    Public Sub FiltersOnTheOpenFileAreTimedUndoneAndSaved()
        ' The folder gets a fresh GUID name so runs never share files, and the file is a 32-pixel
        ' JPEG of (10, 20, 30).
        Dim dir As String = Path.Combine(Path.GetTempPath(), "imagefilters_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim file As String = Path.Combine(dir, "pic.jpg")
        Solid(Color.FromArgb(10, 20, 30), 32).Save(file, Imaging.ImageFormat.Jpeg)
        Using form As New frmTest()
            form.Show()
            Dim fileType As Type = GetType(frmTest).GetNestedType("CustomImageFile", Flags)
            ' The nested CustomImageFile is built from the path and assigned to OpenFile, as
            ' opening a file through the menu would.
            form.GetType().GetProperty("OpenFile", Flags).SetValue(form, Activator.CreateInstance(fileType, file), Nothing)
            Dim open As Object = GetMember(form, "OpenFile")
            Dim bmp As Bitmap = CType(GetMember(open, "bitmap"), Bitmap)
            ' Setting an open file enables the Filters menu and appends " - " plus the path to the
            ' title.
            Assert.True(CType(GetMember(form, "tsiFilters"), ToolStripItem).Enabled)
            Assert.EndsWith(" - " & file, form.Text)

            Click(form, "tsiInvert_Click")
            ' Inverting blue 30 gives 225; the range of 215 to 235 leaves room for the colour
            ' drift of JPEG compression.
            Assert.InRange(CInt(bmp.GetPixel(5, 5).B), 215, 235)
            ' After a filter runs, the status item names it and gives its time in ms, Undo names
            ' it, and the title gains "*" for unsaved changes.
            Assert.Matches("^Invert completed in [0-9.]+ms$", CType(GetMember(form, "tsiStats"), ToolStripItem).Text)
            Assert.Equal("&Undo Invert", CType(GetMember(form, "tsiUndo"), ToolStripItem).Text)
            Assert.EndsWith("*", form.Text)

            ' A filter with a submenu: its preview, then Go with the slider's value
            Click(form, "tsiFilters_DropDownOpening")
            ' Opening the Filters menu gives the TwoTone item an image, and opening its submenu
            ' fills the preview item.
            Assert.NotNull(CType(GetMember(form, "tsiTwoTone"), ToolStripItem).Image)
            Click(form, "tsiTwoTone_DropDownOpening")
            Assert.NotNull(CType(GetMember(form, "tsiTwoTonePreview"), ToolStripItem).Image)
            ' With threshold 100, the inverted pixel (about 245, 235, 225) lies above it and turns
            ' white.
            CType(GetMember(form, "tsiTwoToneAmount"), tsiSlider).Value = 100
            Click(form, "tsiTwoToneGo_Click")
            Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(5, 5).ToArgb())
            Assert.Equal("&Undo TwoTone", CType(GetMember(form, "tsiUndo"), ToolStripItem).Text)

            Click(form, "tsiUndo_Click")
            ' The bitmap is read again after Undo, because the test cannot rely on the earlier
            ' Bitmap object being the one restored.
            bmp = CType(GetMember(open, "bitmap"), Bitmap)
            Assert.InRange(CInt(bmp.GetPixel(5, 5).B), 215, 235)

            Click(form, "tsiSave_ButtonClick")
            ' The bytes are read first and decoded from a MemoryStream, so the image does not keep
            ' the file open; RawFormat shows that Save kept JPEG for a .jpg path.
            Using saved As Image = Image.FromStream(New MemoryStream(IO.File.ReadAllBytes(file)))
                Assert.Equal(Imaging.ImageFormat.Jpeg.Guid, saved.RawFormat.Guid)
            End Using
            ' Saving under a .bmp name writes BMP data, so the format follows the extension asked
            ' for.
            Run(open, "Save", Path.Combine(dir, "copy.bmp"))
            Using saved As Image = Image.FromStream(New MemoryStream(IO.File.ReadAllBytes(Path.Combine(dir, "copy.bmp"))))
                Assert.Equal(Imaging.ImageFormat.Bmp.Guid, saved.RawFormat.Guid)
            End Using
            ' A successful save clears the "*" from the title.
            Assert.False(form.Text.EndsWith("*"))

            ' Save into a folder that is gone: a message, and the program goes on
            Directory.Delete(dir, True)
            ' The last save went to copy.bmp, so the open file now refers to it; with its folder
            ' deleted, exactly one message is shown and no exception escapes.
            Assert.StartsWith("The following error occured when saving copy.bmp", Assert.Single(AnswerMessages(Sub() Click(form, "tsiSave_ButtonClick"))))
        End Using
    End Sub

    <Fact>
    Public Sub SimpleTestDrawsEverySampleThroughEveryFilterAndAboutShowsTheBanner()
        Using f As New frmSimpleTest(), shot As New Bitmap(1200, 300)
            ' One 64-pixel red picture is added to ExtraImages, and the paint handler is run
            ' straight into a 1200 by 300 bitmap.
            f.GetType().GetField("ExtraImages", Flags).SetValue(f, New Dictionary(Of String, Image) From {{"extra", Solid(Color.Red, 64)}})
            Using g As Graphics = Graphics.FromImage(shot)
                Run(f, "Form1_Paint", f, New PaintEventArgs(g, New Rectangle(0, 0, 1200, 300)))
            End Using
            ' Third row (after two samples): the red extra picture, then its inverted copy in cyan
            Dim y As Integer = TextRenderer.MeasureText(" ", SystemFonts.DefaultFont).Height + 2 * 64 + 10
            ' x is the first red column in the left 400 pixels; the inverted copy starts 64 + 10
            ' pixels further right, and red inverted is cyan.
            Dim x As Integer = (From c In Enumerable.Range(0, 400) Where shot.GetPixel(c, y).ToArgb() = Color.Red.ToArgb()).First()
            Assert.Equal(Color.Cyan.ToArgb(), shot.GetPixel(x + 64 + 10, y).ToArgb())
        End Using
        Using about As New AboutScreen()
            about.Show()
            ' The about screen must hold a control whose type is named ctlLogo.
            Assert.Contains("ctlLogo", about.Controls.Cast(Of Control).Select(Function(c) c.GetType().Name))
        End Using
    End Sub

End Class
