' Gives the test form its image editing: a private CustomImageFile class holds the open bitmap
' together with its undo snapshots, file name and saved flag, and menu handlers run the two tone
' and fontify filters against it. When a bitmap is assigned, the class subscribes to that bitmap's
' filter start and finish events. Those handlers take an undo snapshot before a filter runs, and
' when it ends they raise FilterComplete with the time taken and mark the file unsaved. Each menu
' rebuilds a small preview whenever it opens or one of its settings changes; its Go item applies
' the same settings to the open image. The form paints a faint checkerboard behind its client
' area.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports ImageFilters.DrawingFunctions

Partial Public Class frmTest
    Inherits Form

#Region "Image Filters"
    ''' <summary>
    ''' Owns the current bitmap and every undo snapshot, and disposes all of them in Dispose.
    ''' </summary>
    Private Class CustomImageFile
        Implements IDisposable

        ' Image Changed Event
        Public Event ImageChanged(sender As Object, e As EventArgs)
        ' Save Changed Event
        Private mc_Saved As Boolean
        Public Event SaveChanged(sender As Object, e As EventArgs)

        ''' <summary>
        ''' Carries the elapsed time and the method name recorded when a filter finished.
        ''' </summary>
        Public Class FilterCompleteEventArgs
            Inherits EventArgs
            Public TimeTaken As TimeSpan
            Public FilterName As String
        End Class
        Public Event FilterComplete(sender As Object, e As FilterCompleteEventArgs)

        Public Property Saved As Boolean
            Get
                Return mc_Saved
            End Get
            Set(value As Boolean)
                ' Raises SaveChanged only on a real change, so setting the same value twice raises
                ' nothing.
                If mc_Saved <> value Then
                    mc_Saved = value
                    RaiseEvent SaveChanged(Me, EventArgs.Empty)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Holds the name of the filter now running, or "" when none is; the empty value is what
        ''' lets the next FilterStarted take an undo snapshot.
        ''' </summary>
        Private LastFilter As String
        Private FilterStartTime As Date
        ''' <summary>
        ''' Frame 2 of the stack is two calls above this handler, and its method name becomes both
        ''' the undo entry's name and the key FilterFinished compares against. A filter that starts
        ''' while another is running takes no second snapshot.
        ''' </summary>
        Private Sub FilterStarted(sender As Object, e As EventArgs)
            If LastFilter = "" Then
                LastFilter = (New StackTrace).GetFrame(2).GetMethod.Name
                TakeUndo(LastFilter)
                FilterStartTime = Now()
            End If
        End Sub
        ''' <summary>
        ''' Completes only when the finishing method matches the one recorded at start, so a filter
        ''' that finishes inside another does not end the outer one early.
        ''' </summary>
        Private Sub FilterFinished(sender As Object, e As EventArgs)
            Dim CurrentFilter As String = (New StackTrace).GetFrame(2).GetMethod.Name
            If CurrentFilter = LastFilter Then
                RaiseEvent FilterComplete(Me, New FilterCompleteEventArgs With {.TimeTaken = Now.Subtract(FilterStartTime), .FilterName = (New StackTrace).GetFrame(2).GetMethod.Name})
                ' Clearing LastFilter re-arms FilterStarted for the next filter.
                Saved = False
                LastFilter = ""
            End If
        End Sub

        ''' <summary>Gets or sets the bitmap associated with this custom image file</summary>
        Private mc_bitmap As Bitmap
        Public Property bitmap As Bitmap
            Get
                Return mc_bitmap
            End Get
            Set(value As Bitmap)
                ' Handlers move from the old bitmap's filter events to the new one's, so only the
                ' current image records undo and completion.
                If mc_bitmap IsNot Nothing Then
                    RemoveHandler ext_ImageFilters.Filters(mc_bitmap).FilterStarted, AddressOf FilterStarted
                    RemoveHandler ext_ImageFilters.Filters(mc_bitmap).FilterFinished, AddressOf FilterFinished
                End If
                mc_bitmap = value
                If mc_bitmap IsNot Nothing Then
                    AddHandler ext_ImageFilters.Filters(mc_bitmap).FilterStarted, AddressOf FilterStarted
                    AddHandler ext_ImageFilters.Filters(mc_bitmap).FilterFinished, AddressOf FilterFinished
                End If
                RaiseEvent ImageChanged(Me, EventArgs.Empty)
                ' Any assignment, including one from Undo or a constructor, marks the file
                ' unsaved.
                Saved = False
            End Set
        End Property
        Public Sub New(bitmap As Bitmap)
            Me.bitmap = bitmap
        End Sub
        ''' <summary>
        ''' Reads the file into memory and draws it onto a fresh bitmap of the same size, so the
        ''' finished bitmap needs neither the stream nor the loaded image, both of which are
        ''' disposed here.
        ''' </summary>
        Public Sub New(File As String)
            Dim newBitmap As Bitmap
            Using LoadMS As New IO.MemoryStream(IO.File.ReadAllBytes(File))
                Using LoadBMP As Bitmap = Image.FromStream(LoadMS)
                    newBitmap = New Bitmap(LoadBMP.Width, LoadBMP.Height)
                    Using g = Graphics.FromImage(newBitmap)
                        g.DrawImageUnscaled(LoadBMP, New Point(0, 0))
                    End Using
                End Using
            End Using
            ' The pixel format is converted when ImageFilter reports that the bitmap does not
            ' support LockBits.
            If ImageFilter.SupportsLockBits(newBitmap) = False Then
                ImageFilter.ConvertToSupportLockBits(newBitmap)
            End If
            Filename = File
            bitmap = newBitmap
            ' Written to the field instead of the property because the bitmap setter just set
            ' Saved to False; a freshly loaded file starts saved without raising SaveChanged.
            mc_Saved = True
        End Sub

        ' Undo Changed Event
        Public Class UndoMoves
            Public MoveName As String = ""
            Public Image As Bitmap
        End Class
        Public UndoStates As New List(Of UndoMoves)
        Public Event UndoChanged(sender As Object, e As EventArgs)
        ''' <summary>
        ''' Stores a copy of the current bitmap, so later filters do not change the snapshot.
        ''' </summary>
        Private Sub TakeUndo(Optional MoveName As String = "")
            UndoStates.Add(New UndoMoves With {.Image = bitmap.Clone, .MoveName = MoveName})
            RaiseEvent UndoChanged(Me, EventArgs.Empty)
        End Sub
        ''' <summary>
        ''' Restores the newest snapshot and drops it from the list; with no snapshots, Last throws.
        ''' The replaced bitmap is disposed only after the change events have fired.
        ''' </summary>
        Public Sub Undo()
            Dim oldBitmap As Bitmap = bitmap
            bitmap = UndoStates.Last.Image
            UndoStates.Remove(UndoStates.Last)
            Saved = False
            RaiseEvent UndoChanged(Me, EventArgs.Empty)
            RaiseEvent ImageChanged(Me, EventArgs.Empty)
            If oldBitmap IsNot Nothing Then oldBitmap.Dispose()
        End Sub

        Public Filename As String = ""
        ''' <summary>
        ''' With no argument the stored Filename is used, and a successful save adopts the given
        ''' name as the new Filename.
        ''' </summary>
        Public Sub Save(Optional Filename As String = "")
            If Filename = "" Then Filename = Me.Filename
            If Filename = "" Then Throw New Exception("No filename specified")
            ' The format comes from the extension, case-insensitively, and PNG is used when
            ' nothing matches. For example "Photo.JPG" becomes "jpg", which gives Jpeg, while
            ' "scan" has no extension and stays PNG.
            Dim saveFormat As Imaging.ImageFormat = Imaging.ImageFormat.Png
            Select Case LCase(Replace(IO.Path.GetExtension(Filename), ".", ""))
                Case "jpg", "jpeg"
                    saveFormat = Imaging.ImageFormat.Jpeg
                Case "gif"
                    saveFormat = Imaging.ImageFormat.Gif
                Case "bmp"
                    saveFormat = Imaging.ImageFormat.Bmp
                Case "emf"
                    saveFormat = Imaging.ImageFormat.Emf
                Case "tif", "tiff"
                    saveFormat = Imaging.ImageFormat.Tiff
                Case "wmf"
                    saveFormat = Imaging.ImageFormat.Wmf
                Case "ico"
                    saveFormat = Imaging.ImageFormat.Icon
                Case "exif"
                    saveFormat = Imaging.ImageFormat.Exif
            End Select
            Me.bitmap.Save(Filename, saveFormat)
            Me.Filename = Filename
            Saved = True
        End Sub

        Private disposedValue As Boolean    'To detect multiple calls to unneeded objects
        ''' <summary>
        ''' Exceptions from disposing each image are swallowed so one failure does not stop the
        ''' rest, and disposedValue is set even when disposing is False.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If disposedValue = False Then
                If disposing = True Then
                    Try
                        If bitmap Is Nothing = False Then
                            bitmap.Dispose()
                        End If
                    Catch ex As Exception

                    End Try
                    For Each Undo As UndoMoves In UndoStates
                        Try
                            If Undo IsNot Nothing AndAlso Undo.Image IsNot Nothing Then Undo.Image.Dispose()
                        Catch ex As Exception

                        End Try
                    Next
                End If
            End If
            disposedValue = True
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
    End Class

#Region "Two Tone"
    ''' <summary>
    ''' Builds a reduced copy of the open image at the size GetBestFitRect returns for the preview
    ''' item and runs the two tone filter on that copy, leaving the open bitmap as it was.
    ''' </summary>
    Private Sub CreateTwoTonePreview()
        If OpenFile Is Nothing OrElse OpenFile.bitmap Is Nothing Then
            tsiTwoTonePreview.Image = Nothing
            Exit Sub
        End If
        Dim newSize = DrawingFunctions.GetBestFitRect(New RectangleF(Point.Empty, tsiTwoTonePreview.Size), New RectangleF(Point.Empty, OpenFile.bitmap.Size), DrawingFunctions.BestFitStyle.Stretch)
        Dim cutDown As Bitmap = OpenFile.bitmap.Clone(newSize.Width, newSize.Height)
        ext_ImageFilters.Filters(cutDown).TwoTone(tsiTwoToneAmount.Value)
        ' The old preview image is disposed only after the new one has replaced it, so the item
        ' never shows a disposed image.
        Dim oldPreview As Image = tsiTwoTonePreview.Image
        tsiTwoTonePreview.Image = cutDown
        If oldPreview IsNot Nothing Then oldPreview.Dispose()
    End Sub
    Private Sub tsiTwoToneGo_Click(sender As Object, e As EventArgs) Handles tsiTwoToneGo.Click
        ' Runs on the open bitmap, so undo and FilterComplete come from the handlers that the
        ' bitmap setter attached to this bitmap's filter events.
        ext_ImageFilters.Filters(OpenFile.bitmap).TwoTone(tsiTwoToneAmount.Value)
    End Sub
    Private Sub tsiTwoTone_DropDownOpening(sender As Object, e As EventArgs) Handles tsiTwoTone.DropDownOpening
        CreateTwoTonePreview()
    End Sub
    Private Sub tsiTwoToneAmount_ValueChanged(sender As Object, e As EventArgs) Handles tsiTwoToneAmount.ValueChanged
        CreateTwoTonePreview()
    End Sub
#End Region

#Region "Fontify"
    ''' <summary>
    ''' ToString supplies the family name shown in the font combo box.
    ''' </summary>
    Private Class FontListItem
        Public FontFamily As FontFamily
        Public Overrides Function ToString() As String
            Return FontFamily.Name
        End Function
    End Class

    ''' <summary>
    ''' The copy is twice the fit rectangle of the Fontify menu item. For example, a fit of 100×50
    ''' gives a 200×100 copy.
    ''' </summary>
    Private Sub CreateFontifyPreview()
        If OpenFile Is Nothing OrElse OpenFile.bitmap Is Nothing Then
            tsiFontifyPreview.Image = Nothing
            Exit Sub
        End If
        Dim newSize = DrawingFunctions.GetBestFitRect(New RectangleF(Point.Empty, tsiFontify.Size), New RectangleF(Point.Empty, OpenFile.bitmap.Size), DrawingFunctions.BestFitStyle.Stretch)
        Dim cutDown As Bitmap = OpenFile.bitmap.Clone(newSize.Width * 2.0!, newSize.Height * 2.0!)

        ' Combines the checked style toggles, ignoring any that are disabled because the family
        ' lacks that style.
        Dim FontStyle As FontStyle
        If tsiFontifyFontBold.Checked AndAlso tsiFontifyFontBold.Enabled Then FontStyle = FontStyle Or System.Drawing.FontStyle.Bold
        If tsiFontifyFontItalic.Checked AndAlso tsiFontifyFontItalic.Enabled Then FontStyle = FontStyle Or System.Drawing.FontStyle.Italic
        If tsiFontifyFontUnderline.Checked AndAlso tsiFontifyFontUnderline.Enabled Then FontStyle = FontStyle Or System.Drawing.FontStyle.Underline
        If tsiFontifyFontStrikeout.Checked AndAlso tsiFontifyFontStrikeout.Enabled Then FontStyle = FontStyle Or System.Drawing.FontStyle.Strikeout

        Dim fontItem As FontListItem = tsiFontifyFontFace.SelectedItem
        If fontItem IsNot Nothing Then
            ' When the combined style is not available, the first single style the family offers
            ' is used, tried in the order Bold, Italic, Underline, Strikeout. If the family offers
            ' none of them, the copy is discarded and the old preview stays.
            If fontItem.FontFamily.IsStyleAvailable(FontStyle) = False Then
                If fontItem.FontFamily.IsStyleAvailable(System.Drawing.FontStyle.Bold) Then
                    FontStyle = System.Drawing.FontStyle.Bold
                ElseIf fontItem.FontFamily.IsStyleAvailable(System.Drawing.FontStyle.Italic) Then
                    FontStyle = System.Drawing.FontStyle.Italic
                ElseIf fontItem.FontFamily.IsStyleAvailable(System.Drawing.FontStyle.Underline) Then
                    FontStyle = System.Drawing.FontStyle.Underline
                ElseIf fontItem.FontFamily.IsStyleAvailable(System.Drawing.FontStyle.Strikeout) Then
                    FontStyle = System.Drawing.FontStyle.Strikeout
                Else
                    cutDown.Dispose()
                    Exit Sub
                End If
            End If
        End If
        ' The font is built from the combo box text, which can differ from the selected family
        ' when the user has typed a name.
        Using font As New Font(tsiFontifyFontFace.Text, tsiFontifyFontSize.Value, FontStyle)
            ext_ImageFilters.Filters(cutDown).Fontify(font, tsiFontifyColorCount.Value, tsiFontifyColorize.Checked)
        End Using
        Dim oldPreview As Image = tsiFontifyPreview.Image
        tsiFontifyPreview.Image = cutDown
        If oldPreview IsNot Nothing Then oldPreview.Dispose()
    End Sub
    ''' <summary>
    ''' Chooses the style with the same rules as the preview, so the applied result matches it; if
    ''' no style is usable, nothing is applied.
    ''' </summary>
    Private Sub tsiFontifyGo_Click(sender As Object, e As EventArgs) Handles tsiFontifyGo.Click
        Dim FontStyle As FontStyle
        If tsiFontifyFontBold.Checked AndAlso tsiFontifyFontBold.Enabled Then FontStyle = FontStyle Or System.Drawing.FontStyle.Bold
        If tsiFontifyFontItalic.Checked AndAlso tsiFontifyFontItalic.Enabled Then FontStyle = FontStyle Or System.Drawing.FontStyle.Italic
        If tsiFontifyFontUnderline.Checked AndAlso tsiFontifyFontUnderline.Enabled Then FontStyle = FontStyle Or System.Drawing.FontStyle.Underline
        If tsiFontifyFontStrikeout.Checked AndAlso tsiFontifyFontStrikeout.Enabled Then FontStyle = FontStyle Or System.Drawing.FontStyle.Strikeout

        Dim fontItem As FontListItem = tsiFontifyFontFace.SelectedItem
        If fontItem IsNot Nothing Then
            If fontItem.FontFamily.IsStyleAvailable(FontStyle) = False Then
                If fontItem.FontFamily.IsStyleAvailable(System.Drawing.FontStyle.Bold) Then
                    FontStyle = System.Drawing.FontStyle.Bold
                ElseIf fontItem.FontFamily.IsStyleAvailable(System.Drawing.FontStyle.Italic) Then
                    FontStyle = System.Drawing.FontStyle.Italic
                ElseIf fontItem.FontFamily.IsStyleAvailable(System.Drawing.FontStyle.Underline) Then
                    FontStyle = System.Drawing.FontStyle.Underline
                ElseIf fontItem.FontFamily.IsStyleAvailable(System.Drawing.FontStyle.Strikeout) Then
                    FontStyle = System.Drawing.FontStyle.Strikeout
                Else
                    Exit Sub
                End If
            End If
        End If
        Using font As New Font(tsiFontifyFontFace.Text, tsiFontifyFontSize.Value, FontStyle)
            ext_ImageFilters.Filters(OpenFile.bitmap).Fontify(font, tsiFontifyColorCount.Value, tsiFontifyColorize.Checked)
        End Using
    End Sub
    Private Sub tsiFontify_DropDownOpening(sender As Object, e As EventArgs) Handles tsiFontify.DropDownOpening
        ' The font list is filled only once, on the first opening, with every installed family;
        ' the default system font name is then put in the box.
        If tsiFontifyFontFace.Items.Count = 0 Then
            For Each family As FontFamily In FontFamily.Families
                tsiFontifyFontFace.Items.Add(New FontListItem With {.FontFamily = family})
            Next
            tsiFontifyFontFace.Text = System.Drawing.SystemFonts.DefaultFont.Name
        End If
        CreateFontifyPreview()
    End Sub
    Private Sub tsiFontifyColorCount_ValueChanged(sender As Object, e As EventArgs) Handles tsiFontifyColorCount.ValueChanged
        CreateFontifyPreview()
    End Sub
    Private Sub tsiFontifyColorize_Click(sender As Object, e As EventArgs) Handles tsiFontifyColorize.Click
        CreateFontifyPreview()
    End Sub
    ''' <summary>
    ''' Enables each style toggle according to the selected family. Text that matches no list item
    ''' leaves the toggles as they are and builds no preview.
    ''' </summary>
    Private Sub tsiFontifyFontFace_TextChanged(sender As Object, e As EventArgs) Handles tsiFontifyFontFace.TextChanged
        Dim fontItem As FontListItem = tsiFontifyFontFace.SelectedItem
        If fontItem IsNot Nothing Then
            tsiFontifyFontBold.Enabled = fontItem.FontFamily.IsStyleAvailable(System.Drawing.FontStyle.Bold)
            tsiFontifyFontItalic.Enabled = fontItem.FontFamily.IsStyleAvailable(System.Drawing.FontStyle.Italic)
            tsiFontifyFontUnderline.Enabled = fontItem.FontFamily.IsStyleAvailable(System.Drawing.FontStyle.Underline)
            tsiFontifyFontStrikeout.Enabled = fontItem.FontFamily.IsStyleAvailable(System.Drawing.FontStyle.Strikeout)
            CreateFontifyPreview()
        End If
    End Sub
    Private Sub tsiFontifyFontBold_Click(sender As Object, e As EventArgs) Handles tsiFontifyFontBold.Click
        CreateFontifyPreview()
    End Sub
    Private Sub tsiFontifyFontItalic_Click(sender As Object, e As EventArgs) Handles tsiFontifyFontItalic.Click
        CreateFontifyPreview()
    End Sub
    Private Sub tsiFontifyFontStrikeout_Click(sender As Object, e As EventArgs) Handles tsiFontifyFontStrikeout.Click
        CreateFontifyPreview()
    End Sub
    Private Sub tsiFontifyFontUnderline_Click(sender As Object, e As EventArgs) Handles tsiFontifyFontUnderline.Click
        CreateFontifyPreview()
    End Sub
    Private Sub tsiFontifyFontSize_ValueChanged(sender As Object, e As EventArgs) Handles tsiFontifyFontSize.ValueChanged
        CreateFontifyPreview()
    End Sub
#End Region

#End Region

    Private Sub frmTest_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Keeps the form's starting caption in OrigionalFormText.
        OrigionalFormText = Text
        tsiStats.Text = ""

    End Sub

    ''' <summary>
    ''' A 16×16 tile with black at alpha 16 in its top-left and bottom-right 8×8 squares, repeated
    ''' by the texture brush, forms a faint checkerboard across the client area.
    ''' </summary>
    Private Sub Form_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Using background As New Bitmap(16, 16)
            Using g As Graphics = Graphics.FromImage(background)
                Using sb As New SolidBrush(Color.FromArgb(16, Color.Black))
                    g.FillRectangle(sb, New Rectangle(0, 0, 8, 8))
                    g.FillRectangle(sb, New Rectangle(8, 8, 8, 8))
                End Using
            End Using
            Using tb As New TextureBrush(background)
                e.Graphics.FillRectangle(tb, Me.ClientRectangle)
            End Using
        End Using
    End Sub

End Class
