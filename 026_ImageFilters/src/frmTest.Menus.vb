' Wires the main form's menus to the open image: opening and saving through file dialogs, undo, a
' test dialog and a set of image filters. Events raised by mc_OpenFile keep the title, the Undo
' and Save items, the status text and the picture box in step with the image. Each filter is
' reached three ways. Opening the Filters menu builds small thumbnails with fixed parameters. Each
' filter's own drop-down builds a larger preview from its controls whenever it opens or a control
' changes. Its Go item, or a plain click, applies the same call to OpenFile.bitmap itself.
' Previews always filter a clone, so previewing never alters the open image.
Option Explicit On
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.IO
Partial Public Class frmTest
    Inherits System.Windows.Forms.Form

#Region "Form and Controls"
    Private Sub UpdateFormText()
        ' Filename is appended as it stands, and a trailing "*" marks unsaved changes. Other
        ' handlers pass Filename through Path.GetFileName, so it may hold a full path, and the
        ' title shows it whole.
        Dim sb As String = OrigionalFormText
        If OpenFile IsNot Nothing Then
            sb &= " - " & OpenFile.Filename & If(OpenFile.Saved, "", "*")
        End If
        Me.Text = sb
    End Sub

    Private Sub mc_OpenFile_UndoChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mc_OpenFile.UndoChanged
        ' The caption names the newest undo state. If UndoStates ends with a state whose MoveName
        ' is "Invert", the item reads "&Undo Invert", and the ampersand makes U the access key.
        ' With no states it falls back to "&Undo" and is disabled on the next line.
        Me.tsiUndo.Text = "&Undo" & If(mc_OpenFile.UndoStates.Count > 0, " " & mc_OpenFile.UndoStates.Last.MoveName, "")
        Me.tsiUndo.Enabled = mc_OpenFile.UndoStates.Count > 0
    End Sub

    Private Sub mc_OpenFile_FilterComplete(ByVal sender As Object, ByVal e As CustomImageFile.FilterCompleteEventArgs) Handles mc_OpenFile.FilterComplete
        ' Clearing first matters because the BackgroundImage setter ignores an assignment of the
        ' object it already holds. If bitmap is the same object as before, reassigning it alone
        ' would not count as a change and the box would keep its old picture.
        Me.bpImage.BackgroundImage = Nothing
        Me.bpImage.BackgroundImage = mc_OpenFile.bitmap
        ' For example, a FilterName of "Invert" with a TimeTaken of 12.5 ms shows "Invert
        ' completed in 12.5ms". TotalMilliseconds is a Double, so ToString formats it with the
        ' current culture.
        Me.tsiStats.Text = e.FilterName & " completed in " & e.TimeTaken.TotalMilliseconds.ToString & "ms"
    End Sub

    Private Sub mc_OpenFile_SaveChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mc_OpenFile.SaveChanged
        ' The Saved flag drives both the title's asterisk and the Save item, which stays disabled
        ' while there is nothing unsaved.
        UpdateFormText()
        Me.tsiSave.Enabled = Not mc_OpenFile.Saved
    End Sub

    Private Sub mc_OpenFile_ImageChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mc_OpenFile.ImageChanged
        Me.bpImage.BackgroundImage = Nothing
        ' Unlike the FilterComplete handler, this one checks for a missing file and then leaves
        ' the box empty instead of reading bitmap.
        If mc_OpenFile IsNot Nothing Then Me.bpImage.BackgroundImage = mc_OpenFile.bitmap
    End Sub

#End Region

#Region "Menu"
    Private Sub tsiOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiOpen.Click
        Using f As New OpenFileDialog
            f.Filter = "Picture files (*.bmp;*.emf;*.exif;*.gif;*.ico;*.jpg;*.jpeg;*.png;*.tif;*.tiff;*.wmf)|*.bmp;*.emf;*.exif;*.gif;*.ico;*.jpg;*.jpeg;*.png;*.tif;*.tiff;*.wmf|All Files (*.*)|*.*"
            f.FilterIndex = 0 'select the picture files section so thats what gets displayed
            If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Try
                    ' If the constructor throws, the assignment never happens, so OpenFile keeps
                    ' the file that was open before. The message shows only the name part of the
                    ' chosen path.
                    OpenFile = New CustomImageFile(f.FileName)
                Catch ex As Exception
                    MsgBox("The following error occured when opening " & Path.GetFileName(f.FileName) & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                End Try
            End If
        End Using
    End Sub

    Private Sub tsiSave_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsiSave.ButtonClick
        Try
            ' Saves through OpenFile.Save with an empty argument, while tsiSaveAs_Click passes the
            ' path the user chose. Failures are reported in a message box and not rethrown.
            OpenFile.Save("")
        Catch ex As Exception
            MsgBox("The following error occured when saving " & Path.GetFileName(OpenFile.Filename) & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub tsiSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsiSaveAs.Click
        Using f As New SaveFileDialog
            f.Filter = "Picture files (*.bmp;*.emf;*.exif;*.gif;*.ico;*.jpg;*.jpeg;*.png;*.tif;*.tiff;*.wmf)|*.bmp;*.emf;*.exif;*.gif;*.ico;*.jpg;*.jpeg;*.png;*.tif;*.tiff;*.wmf|All Files (*.*)|*.*"
            ' The dialog is seeded from the current Filename: its name, its extension as
            ' DefaultExt and its folder. OpenFile must therefore be set before this runs, because
            ' Filename is read before the dialog opens.
            f.FileName = Path.GetFileName(OpenFile.Filename)
            f.DefaultExt = Path.GetExtension(OpenFile.Filename)
            f.InitialDirectory = Path.GetDirectoryName(OpenFile.Filename)
            f.FilterIndex = 0 'select the picture files section so thats what gets displayed
            If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Try
                    OpenFile.Save(f.FileName)
                Catch ex As Exception
                    MsgBox("The following error occured when saving " & Path.GetFileName(f.FileName) & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                End Try
            End If
        End Using
    End Sub

    Private Sub tsiUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiUndo.Click
        ' The item's caption and enabled state are kept by mc_OpenFile_UndoChanged, which disables
        ' it whenever UndoStates is empty.
        OpenFile.Undo()
    End Sub

    Private Sub tsiSimpleTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiSimpleTest.Click
        Using f As New frmSimpleTest
            ' Images are keyed by file name without extension. When no image is loaded, an empty
            ' dictionary is still passed, so frmSimpleTest always receives a dictionary. The Using
            ' block disposes the form after its modal dialog closes.
            Dim images As New Dictionary(Of String, Image)
            If OpenFile IsNot Nothing AndAlso OpenFile.bitmap IsNot Nothing Then
                images.Add(Path.GetFileNameWithoutExtension(OpenFile.Filename), OpenFile.bitmap)
            End If
            f.ShowDialog(Me, images)
        End Using
    End Sub

    Private Sub tsiAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiAbout.Click
        Using f As New AboutScreen
            f.ShowDialog(Me)
        End Using
    End Sub
#End Region

#Region "Menu - Filters"
    ''' <summary>
    ''' Rebuilds every thumbnail each time the Filters menu opens. OpenFile and its bitmap are
    ''' dereferenced directly here, so both must be set before the menu opens.
    ''' </summary>
    Private Sub tsiFilters_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsiFilters.DropDownOpening
        'update the miniature versions of the menu images
        Dim bp As New Point
        ' The thumbnail target is a 48 by 48 box at the origin, and rfimg is the full image
        ' bounds. GetBestFitRect with Stretch gives the one size used for every clone below.
        Dim rftar As New RectangleF(bp, New Size(48, 48))
        Dim rfimg As New RectangleF(Point.Empty, OpenFile.bitmap.Size)
        Dim rfdst As RectangleF = DrawingFunctions.GetBestFitRect(rftar, rfimg, DrawingFunctions.BestFitStyle.Stretch)
        ' Int floors before CInt, so a width of 47.9 becomes 47. The Create*Preview methods use
        ' CInt alone, which rounds half to even: 47.5 becomes 48 and 46.5 becomes 46.
        Dim cloneWidth As Integer = CInt(Int(rfdst.Width)), cloneHeight As Integer = CInt(Int(rfdst.Height))

        Dim b As Bitmap
        With tsiAlpha
            ' In a single-line If, both statements after Then run only when the condition holds.
            ' Each opening makes new clones, so the previous thumbnail is disposed here to release
            ' its bitmap before it is replaced.
            If .Image IsNot Nothing Then .Image.Dispose() : .Image = Nothing
            b = OpenFile.bitmap.Clone(cloneWidth, cloneHeight)
            ' Thumbnails use fixed sample parameters, such as an alpha of 127 here, and ignore the
            ' values in each filter's drop-down controls.
            b.Filters.Alpha(127)
            .Image = b
            ' With scaling off, the thumbnail is drawn at its own pixel size instead of being
            ' fitted to the menu's image size.
            .ImageScaling = ToolStripItemImageScaling.None
        End With

        With tsiAlphaMask
            If .Image IsNot Nothing Then .Image.Dispose() : .Image = Nothing
            b = OpenFile.bitmap.Clone(cloneWidth, cloneHeight)
            b.Filters.AlphaMask(Color.Black, Color.Transparent)
            .Image = b
            .ImageScaling = ToolStripItemImageScaling.None
        End With

        With tsiEdgeDetection
            If .Image IsNot Nothing Then .Image.Dispose() : .Image = Nothing
            b = OpenFile.bitmap.Clone(cloneWidth, cloneHeight)
            b.Filters.EdgeDetection()
            .Image = b
            .ImageScaling = ToolStripItemImageScaling.None
        End With

        With tsiBrightness
            If .Image IsNot Nothing Then .Image.Dispose() : .Image = Nothing
            b = OpenFile.bitmap.Clone(cloneWidth, cloneHeight)
            b.Filters.Brightness(-0.5F)
            .Image = b
            .ImageScaling = ToolStripItemImageScaling.None
        End With

        With tsiDropShadow
            If .Image IsNot Nothing Then .Image.Dispose() : .Image = Nothing
            b = OpenFile.bitmap.Clone(cloneWidth, cloneHeight)
            b.Filters.DropShadow(Color.FromArgb(127, Color.Black), New Point(4, 4), 4)
            .Image = b
            .ImageScaling = ToolStripItemImageScaling.None
        End With

        With tsiEmboss
            If .Image IsNot Nothing Then .Image.Dispose() : .Image = Nothing
            b = OpenFile.bitmap.Clone(cloneWidth, cloneHeight)
            b.Filters.Emboss()
            .Image = b
            .ImageScaling = ToolStripItemImageScaling.None
        End With

        With tsiFontify
            If .Image IsNot Nothing Then .Image.Dispose() : .Image = Nothing
            b = OpenFile.bitmap.Clone(cloneWidth, cloneHeight)
            ' The font only needs to live for the Fontify call, so Using disposes it as soon as
            ' that call returns.
            Using f As New Font("Small Fonts", 2, FontStyle.Regular)
                b.Filters.Fontify(f, 255, True)
            End Using
            .Image = b
            .ImageScaling = ToolStripItemImageScaling.None
        End With

        With tsiGausianBlur
            If .Image IsNot Nothing Then .Image.Dispose() : .Image = Nothing
            b = OpenFile.bitmap.Clone(cloneWidth, cloneHeight)
            b.Filters.GausianBlur(4)
            .Image = b
            .ImageScaling = ToolStripItemImageScaling.None
        End With

        With tsiGrayScale
            If .Image IsNot Nothing Then .Image.Dispose() : .Image = Nothing
            b = OpenFile.bitmap.Clone(cloneWidth, cloneHeight)
            b.Filters.GrayScale()
            .Image = b
            .ImageScaling = ToolStripItemImageScaling.None
        End With

        With tsiHSL
            If .Image IsNot Nothing Then .Image.Dispose() : .Image = Nothing
            b = OpenFile.bitmap.Clone(cloneWidth, cloneHeight)
            b.Filters.HSL(-90, 1.0F, 0)
            .Image = b
            .ImageScaling = ToolStripItemImageScaling.None
        End With

        With tsiInvert
            If .Image IsNot Nothing Then .Image.Dispose() : .Image = Nothing
            b = OpenFile.bitmap.Clone(cloneWidth, cloneHeight)
            b.Filters.Invert()
            .Image = b
            .ImageScaling = ToolStripItemImageScaling.None
        End With

        With tsiOilPainting
            If .Image IsNot Nothing Then .Image.Dispose() : .Image = Nothing
            b = OpenFile.bitmap.Clone(cloneWidth, cloneHeight)
            b.Filters.OilPainting(4, False)
            .Image = b
            .ImageScaling = ToolStripItemImageScaling.None
        End With

        With tsiStatic
            If .Image IsNot Nothing Then .Image.Dispose() : .Image = Nothing
            b = OpenFile.bitmap.Clone(cloneWidth, cloneHeight)
            b.Filters.Static(4)
            .Image = b
            .ImageScaling = ToolStripItemImageScaling.None
        End With

        With tsiTwoTone
            If .Image IsNot Nothing Then .Image.Dispose() : .Image = Nothing
            b = OpenFile.bitmap.Clone(cloneWidth, cloneHeight)
            b.Filters.TwoTone(128)
            .Image = b
            .ImageScaling = ToolStripItemImageScaling.None
        End With
    End Sub

    Private Sub tsiInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiInvert.Click
        ' Click handlers filter OpenFile.bitmap itself. Nothing in them refreshes the picture box;
        ' in this file only the FilterComplete and ImageChanged handlers reassign its image.
        OpenFile.bitmap.Filters.Invert()
    End Sub

    Private Sub tsiGrayScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiGrayScale.Click
        OpenFile.bitmap.Filters.GrayScale()
    End Sub

    Private Sub tsiEmboss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiEmboss.Click
        OpenFile.bitmap.Filters.Emboss()
    End Sub

    Private Sub tsiEdgeDetection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiEdgeDetection.Click
        OpenFile.bitmap.Filters.EdgeDetection()
    End Sub

    Private Sub tsiAlphaMaskGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiAlphaMaskGo.Click
        ' Takes the same two picker colors that CreateAlphaMaskPreview uses, so the applied result
        ' matches the last preview shown.
        OpenFile.bitmap.Filters.AlphaMask(tsiAlphaMaskAlphaColor.SelectedColor, tsiAlphaMaskSolidColor.SelectedColor)
    End Sub

    Private Sub tsiAlphaMask_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsiAlphaMask.DropDownOpening
        CreateAlphaMaskPreview()
    End Sub

    ''' <summary>
    ''' The preview pattern shared by all eight Create*Preview methods: fit the image to the preview
    ''' item's size, clone at that size, filter the clone, dispose the old preview, then assign the
    ''' new one. Only the filter call and its arguments differ from method to method.
    ''' </summary>
    Private Sub CreateAlphaMaskPreview()
        ' With no image loaded, the preview is cleared without disposing whatever it held before.
        If OpenFile Is Nothing OrElse OpenFile.bitmap Is Nothing Then
            tsiAlphaMaskPreview.Image = Nothing
            Exit Sub
        End If
        ' The target is the preview item's current Size instead of the fixed 48 by 48 box used for
        ' the menu thumbnails.
        Dim rftar As New RectangleF(Point.Empty, tsiAlphaMaskPreview.Size)
        Dim rfimg As New RectangleF(Point.Empty, OpenFile.bitmap.Size)
        Dim rfdst As RectangleF = DrawingFunctions.GetBestFitRect(rftar, rfimg, DrawingFunctions.BestFitStyle.Stretch)
        Dim b As Bitmap = OpenFile.bitmap.Clone(CInt(rfdst.Width), CInt(rfdst.Height))
        b.Filters.AlphaMask(tsiAlphaMaskAlphaColor.SelectedColor, tsiAlphaMaskSolidColor.SelectedColor)
        ' The old preview is disposed only after the new bitmap has been built, so a failure in
        ' Clone or the filter leaves the previous preview in place.
        If tsiAlphaMaskPreview.Image IsNot Nothing Then tsiAlphaMaskPreview.Image.Dispose()
        tsiAlphaMaskPreview.Image = b
    End Sub

    Private Sub tsiAlphaMaskAlphaColor_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiAlphaMaskAlphaColor.ColorChanged
        ' Both color pickers re-run the preview, so it follows every color change while the
        ' drop-down is open.
        CreateAlphaMaskPreview()
    End Sub

    Private Sub tsiAlphaMaskSolidColor_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiAlphaMaskSolidColor.ColorChanged
        CreateAlphaMaskPreview()
    End Sub

    Private Sub CreateGausianBlurPreview()
        If OpenFile Is Nothing OrElse OpenFile.bitmap Is Nothing Then
            tsiGausianBlurPreview.Image = Nothing
            Exit Sub
        End If
        Dim rftar As New RectangleF(Point.Empty, tsiGausianBlurPreview.Size)
        Dim rfimg As New RectangleF(Point.Empty, OpenFile.bitmap.Size)
        Dim rfdst As RectangleF = DrawingFunctions.GetBestFitRect(rftar, rfimg, DrawingFunctions.BestFitStyle.Stretch)
        Dim b As Bitmap = OpenFile.bitmap.Clone(CInt(rfdst.Width), CInt(rfdst.Height))
        ' The blur amount goes to the filter unscaled, unlike the Alpha and Brightness amounts,
        ' which are read as percentages.
        b.Filters.GausianBlur(tsiGausianBlurAmount.Value)
        If tsiGausianBlurPreview.Image IsNot Nothing Then tsiGausianBlurPreview.Image.Dispose()
        tsiGausianBlurPreview.Image = b
    End Sub

    Private Sub tsiGausianBlurGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiGausianBlurGo.Click
        OpenFile.bitmap.Filters.GausianBlur(tsiGausianBlurAmount.Value)
    End Sub

    Private Sub tsiGausianBlur_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsiGausianBlur.DropDownOpening
        CreateGausianBlurPreview()
    End Sub

    Private Sub tsiGausianBlurAmount_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiGausianBlurAmount.ValueChanged
        CreateGausianBlurPreview()
    End Sub

    Private Sub CreateAlphaPreview()
        If OpenFile Is Nothing OrElse OpenFile.bitmap Is Nothing Then
            tsiAlphaPreview.Image = Nothing
            Exit Sub
        End If
        Dim rftar As New RectangleF(Point.Empty, tsiAlphaPreview.Size)
        Dim rfimg As New RectangleF(Point.Empty, OpenFile.bitmap.Size)
        Dim rfdst As RectangleF = DrawingFunctions.GetBestFitRect(rftar, rfimg, DrawingFunctions.BestFitStyle.Stretch)
        Dim b As Bitmap = OpenFile.bitmap.Clone(CInt(rfdst.Width), CInt(rfdst.Height))
        ' The amount is read as a percentage of 255. For example, 50 gives 0.5 × 255 = 127.5,
        ' which CByte rounds to 128, and 100 gives 255. The value must stay between 0 and 100,
        ' because any result outside 0 to 255 makes CByte throw an OverflowException.
        b.Filters.Alpha(CByte((tsiAlphaAmount.Value / 100) * 255))
        If tsiAlphaPreview.Image IsNot Nothing Then tsiAlphaPreview.Image.Dispose()
        tsiAlphaPreview.Image = b
    End Sub

    Private Sub tsiAlpha_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsiAlpha.DropDownOpening
        CreateAlphaPreview()
    End Sub

    Private Sub tsiAlphaGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiAlphaGo.Click
        ' Repeats the preview's expression exactly, so applying gives the same alpha as the
        ' preview, for example 128 for an amount of 50.
        OpenFile.bitmap.Filters.Alpha(CByte((tsiAlphaAmount.Value / 100) * 255))
    End Sub

    Private Sub tsiAlphaAmount_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiAlphaAmount.ValueChanged
        CreateAlphaPreview()
    End Sub

    Private Sub CreateBrightnessPreview()
        If OpenFile Is Nothing OrElse OpenFile.bitmap Is Nothing Then
            tsiBrightnessPreview.Image = Nothing
            Exit Sub
        End If
        Dim rftar As New RectangleF(Point.Empty, tsiBrightnessPreview.Size)
        Dim rfimg As New RectangleF(Point.Empty, OpenFile.bitmap.Size)
        Dim rfdst As RectangleF = DrawingFunctions.GetBestFitRect(rftar, rfimg, DrawingFunctions.BestFitStyle.Stretch)
        Dim b As Bitmap = OpenFile.bitmap.Clone(CInt(rfdst.Width), CInt(rfdst.Height))
        ' The percentage becomes a Single fraction. An amount of 25 gives 0.25F, and -50 gives
        ' -0.5F, the same value the menu thumbnail uses.
        b.Filters.Brightness(CSng(tsiBrightnessAmount.Value / 100))
        If tsiBrightnessPreview.Image IsNot Nothing Then tsiBrightnessPreview.Image.Dispose()
        tsiBrightnessPreview.Image = b
    End Sub

    Private Sub tsiBrightness_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsiBrightness.DropDownOpening
        CreateBrightnessPreview()
    End Sub

    Private Sub tsiBrightnessAmount_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiBrightnessAmount.ValueChanged
        CreateBrightnessPreview()
    End Sub

    Private Sub tsiBrightnessGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiBrightnessGo.Click
        ' Uses the same conversion as CreateBrightnessPreview, so the applied brightness matches
        ' the preview.
        OpenFile.bitmap.Filters.Brightness(CSng(tsiBrightnessAmount.Value / 100))
    End Sub

    Private Sub CreateStaticPreview()
        If OpenFile Is Nothing OrElse OpenFile.bitmap Is Nothing Then
            tsiStaticPreview.Image = Nothing
            Exit Sub
        End If
        Dim rftar As New RectangleF(Point.Empty, tsiStaticPreview.Size)
        Dim rfimg As New RectangleF(Point.Empty, OpenFile.bitmap.Size)
        Dim rfdst As RectangleF = DrawingFunctions.GetBestFitRect(rftar, rfimg, DrawingFunctions.BestFitStyle.Stretch)
        Dim b As Bitmap = OpenFile.bitmap.Clone(CInt(rfdst.Width), CInt(rfdst.Height))
        ' The static amount is passed raw, just as the thumbnail passes a literal 4.
        b.Filters.Static(tsiStaticAmount.Value)
        If tsiStaticPreview.Image IsNot Nothing Then tsiStaticPreview.Image.Dispose()
        tsiStaticPreview.Image = b
    End Sub

    Private Sub tsiStaticGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiStaticGo.Click
        OpenFile.bitmap.Filters.Static(tsiStaticAmount.Value)
    End Sub

    Private Sub tsiStatic_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsiStatic.DropDownOpening
        CreateStaticPreview()
    End Sub

    Private Sub tsiStaticAmount_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiStaticAmount.ValueChanged
        CreateStaticPreview()
    End Sub

    Private Sub CreateDropShadowPreview()
        If OpenFile Is Nothing OrElse OpenFile.bitmap Is Nothing Then
            tsiDropShadowPreview.Image = Nothing
            Exit Sub
        End If
        Dim rftar As New RectangleF(Point.Empty, tsiDropShadowPreview.Size)
        Dim rfimg As New RectangleF(Point.Empty, OpenFile.bitmap.Size)
        Dim rfdst As RectangleF = DrawingFunctions.GetBestFitRect(rftar, rfimg, DrawingFunctions.BestFitStyle.Stretch)
        Dim b As Bitmap = OpenFile.bitmap.Clone(CInt(rfdst.Width), CInt(rfdst.Height))
        ' The transparency percentage becomes the shadow's alpha: 50 gives 127.5, which CInt
        ' rounds to 128, and FromArgb replaces the picked color's own alpha with it. The depth is
        ' used for both offsets, so a depth of 4 gives Point(4, 4). The blur value is passed
        ' unscaled.
        b.Filters.DropShadow(Color.FromArgb(CInt(tsiDropShadowTrans.Value / 100 * 255), tsiDropShadowColor.SelectedColor), New Point(tsiDropShadowDepth.Value, tsiDropShadowDepth.Value), tsiDropShadowBlur.Value)
        If tsiDropShadowPreview.Image IsNot Nothing Then tsiDropShadowPreview.Image.Dispose()
        tsiDropShadowPreview.Image = b
    End Sub

    Private Sub tsiDropShadow_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsiDropShadow.DropDownOpening
        CreateDropShadowPreview()
    End Sub

    Private Sub tsiDropShadowDepth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiDropShadowDepth.ValueChanged
        CreateDropShadowPreview()
    End Sub

    Private Sub tsiDropShadowBlur_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiDropShadowBlur.ValueChanged
        CreateDropShadowPreview()
    End Sub

    Private Sub tsiDropShadowColor_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiDropShadowColor.ColorChanged
        CreateDropShadowPreview()
    End Sub

    Private Sub tsiDropShadowGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiDropShadowGo.Click
        ' Builds the shadow color, offset and blur exactly as CreateDropShadowPreview does, so the
        ' applied shadow matches the preview.
        OpenFile.bitmap.Filters.DropShadow(Color.FromArgb(CInt(tsiDropShadowTrans.Value / 100 * 255), tsiDropShadowColor.SelectedColor), New Point(tsiDropShadowDepth.Value, tsiDropShadowDepth.Value), tsiDropShadowBlur.Value)
    End Sub

    Private Sub tsiDropShadowTrans_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiDropShadowTrans.ValueChanged
        ' Each of the four drop-shadow controls (depth, blur, color and transparency) re-runs the
        ' preview.
        CreateDropShadowPreview()
    End Sub

    Private Sub CreateHSLPreview()
        If OpenFile Is Nothing OrElse OpenFile.bitmap Is Nothing Then
            tsiHSLPreview.Image = Nothing
            Exit Sub
        End If
        Dim rftar As New RectangleF(Point.Empty, tsiHSLPreview.Size)
        Dim rfimg As New RectangleF(Point.Empty, OpenFile.bitmap.Size)
        Dim rfdst As RectangleF = DrawingFunctions.GetBestFitRect(rftar, rfimg, DrawingFunctions.BestFitStyle.Stretch)
        Dim b As Bitmap = OpenFile.bitmap.Clone(CInt(rfdst.Width), CInt(rfdst.Height))
        ' The hue value passes through unchanged, while saturation and luminance are percentages
        ' turned into fractions. Saturation 100 gives 1.0F and luminance 0 gives 0F, which matches
        ' the thumbnail's HSL(-90, 1.0F, 0) when the hue is -90.
        b.Filters.HSL(tsiHSLHue.Value, CSng(tsiHSLSaturation.Value / 100), CSng(tsiHSLLuminance.Value / 100))
        If tsiHSLPreview.Image IsNot Nothing Then tsiHSLPreview.Image.Dispose()
        tsiHSLPreview.Image = b
    End Sub

    Private Sub tsiHSL_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsiHSL.DropDownOpening
        CreateHSLPreview()
    End Sub

    Private Sub tsiHSLHue_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiHSLHue.ValueChanged
        CreateHSLPreview()
    End Sub

    Private Sub tsiHSLSaturation_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiHSLSaturation.ValueChanged
        CreateHSLPreview()
    End Sub

    Private Sub tsiHSLLuminance_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiHSLLuminance.ValueChanged
        CreateHSLPreview()
    End Sub

    Private Sub tsiHSLGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiHSLGo.Click
        ' Uses the same three conversions as CreateHSLPreview, so the result matches the preview.
        OpenFile.bitmap.Filters.HSL(tsiHSLHue.Value, CSng(tsiHSLSaturation.Value / 100), CSng(tsiHSLLuminance.Value / 100))
    End Sub

    Private Sub CreateOilPaintingPreview()
        If OpenFile Is Nothing OrElse OpenFile.bitmap Is Nothing Then
            tsiOilPaintingPreview.Image = Nothing
            Exit Sub
        End If
        Dim rftar As New RectangleF(Point.Empty, tsiOilPaintingPreview.Size)
        Dim rfimg As New RectangleF(Point.Empty, OpenFile.bitmap.Size)
        Dim rfdst As RectangleF = DrawingFunctions.GetBestFitRect(rftar, rfimg, DrawingFunctions.BestFitStyle.Stretch)
        Dim b As Bitmap = OpenFile.bitmap.Clone(CInt(rfdst.Width), CInt(rfdst.Height))
        ' The amount is passed raw, and the second argument is False, the same as in the thumbnail
        ' and in tsiOilPaintingGo_Click.
        b.Filters.OilPainting(tsiOilPaintingAmount.Value, False)
        If tsiOilPaintingPreview.Image IsNot Nothing Then tsiOilPaintingPreview.Image.Dispose()
        tsiOilPaintingPreview.Image = b
    End Sub

    Private Sub tsiOilPaintingGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiOilPaintingGo.Click
        ' Uses the same arguments as CreateOilPaintingPreview, so applying reproduces the preview.
        OpenFile.bitmap.Filters.OilPainting(tsiOilPaintingAmount.Value, False)
    End Sub

    Private Sub tsiOilPainting_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsiOilPainting.DropDownOpening
        CreateOilPaintingPreview()
    End Sub

    Private Sub tsiOilPaintingAmount_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiOilPaintingAmount.ValueChanged
        CreateOilPaintingPreview()
    End Sub


#End Region

End Class
