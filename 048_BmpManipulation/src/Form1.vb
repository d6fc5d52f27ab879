Imports System
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing

Public Class Form1

    Dim OriginalGif As Image
    ''' <summary>
    ''' Frames in display order; N indexes into this list.
    ''' </summary>
    Dim PicArray1 As ArrayList
    Dim PicArray2 As ArrayList
    Dim N As Integer = 0
    Dim Forward As Boolean = True

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ToolTip1.SetToolTip(Me.btnReverse, "Will Reverse Images In The Arraylist")
        Me.ToolTip1.SetToolTip(Me.btnBack, "Will Show Images In Reverse Sequence" & vbCrLf & "Keep It Down For Animation")
        Me.ToolTip1.SetToolTip(Me.btnForward, "Will Show Images In Forward Sequence" & vbCrLf & "Keep It Down For Animation")
        PicArray1 = New ArrayList
        PicArray2 = New ArrayList
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Dim Open As New OpenFileDialog
        Open.InitialDirectory = Application.StartupPath & "\Images"
        Try
            With Open
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim NewGif As Image = Image.FromFile(.FileName)
                    If Not OriginalGif Is Nothing Then OriginalGif.Dispose()
                    OriginalGif = NewGif
                    Rip()
                    ' Restart at the first frame of the newly ripped list.
                    N = 0
                    pbOutput.Image = CType(PicArray1.Item(0), Image)
                    btnBack.Enabled = True
                    btnForward.Enabled = True
                    btnReverse.Enabled = True
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If Not Open Is Nothing Then
                Open.Dispose()
                Open = Nothing
            End If
        End Try
    End Sub

    Public Sub Rip()
        pbOutput.Image = Nothing
        For Each Frame As Image In PicArray1
            Frame.Dispose()
        Next
        PicArray1.Clear()
        Dim TotalFrames As Integer
        Dim CurrentFrame As Integer
        ' Frames are counted along the first dimension the image reports; for an animated GIF each
        ' frame is one step along it.
        Dim FD As New Drawing.Imaging.FrameDimension(OriginalGif.FrameDimensionsList(0))
        TotalFrames = OriginalGif.GetFrameCount(FD)
        For CurrentFrame = 0 To TotalFrames - 1
            ' SelectActiveFrame must come first, because New Bitmap copies only the frame that is
            ' active at that moment.
            OriginalGif.SelectActiveFrame(FD, CurrentFrame)
            Dim TmpBmp As New Bitmap(OriginalGif)
            ' Mono's New Bitmap(Image) leaves the resolution at 0, which SetResolution in ConvertToRGB rejects.
            TmpBmp.SetResolution(OriginalGif.HorizontalResolution, OriginalGif.VerticalResolution)
            Using TmpBmp
                PicArray1.Add(ConvertToRGB(TmpBmp))
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Copies a frame onto a new 32 bpp ARGB bitmap of the same size, so every stored frame shares
    ''' one pixel format.
    ''' </summary>
    Public Shared Function ConvertToRGB(ByVal original As Bitmap) As Bitmap
        ' Make a new 32 bpp image.
        Dim bmp24 As New Bitmap(original.Width, original.Height,
        System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        ' Matching the source DPI keeps DrawImageUnscaled, which draws by physical size, from
        ' rescaling the frame.
        bmp24.SetResolution(original.HorizontalResolution,
            original.VerticalResolution)

        ' Draw the image onto the new bitmap.
        Dim gr As Graphics = Graphics.FromImage(bmp24)
        gr.DrawImageUnscaled(original, 0, 0)
        gr.Dispose()

        ' Return the result.
        Return bmp24
    End Function

    Private Sub btnForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnForward.Click
        ' A single-frame image has nothing to step to.
        If PicArray1.Count = 1 Then Exit Sub
        N = N + 1
        ' Wrap to the first frame: with 5 frames, N goes from 4 to 0.
        If N > (PicArray1.Count - 1) Then N = 0
        If Not PicArray1.Item(N) Is Nothing Then pbOutput.Image = DirectCast(PicArray1.Item(N), Image)
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        If PicArray1.Count = 1 Then Exit Sub
        N = N - 1
        ' Wrap to the last frame: with 5 frames, N goes from 0 to 4.
        If N < 0 Then N = PicArray1.Count - 1
        If Not PicArray1.Item(N) Is Nothing Then pbOutput.Image = CType(PicArray1.Item(N), Image)
    End Sub

    Private Sub btnForward_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnForward.MouseDown, btnBack.MouseDown
        If sender Is btnForward Then Forward = True
        If sender Is btnBack Then Forward = False
        Timer1.Enabled = True
    End Sub

    Private Sub btnForward_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnForward.MouseUp, btnBack.MouseUp
        Timer1.Enabled = False
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Reusing the click handlers keeps the wrap-around rules in one place while the button is
        ' held.
        If Forward = True Then btnForward.PerformClick()
        If Forward = False Then btnBack.PerformClick()
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Dim FileName As String = "MyFile.jpg"
        ' Writes to the working directory and never overwrites; an existing file ends the save
        ' without a message.
        If File.Exists(FileName) Then Exit Sub

        Try
            pbOutput.Image.Save(FileName, Imaging.ImageFormat.Jpeg)
        Catch ex As Exception
            MessageBox.Show("Could Not Write To Location " & ex.ToString)
        End Try
    End Sub

    Private Sub btnReverse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReverse.Click
        'Since reversing animation gives a strange effect we reverse the arraylist itself

        PicArray2.Clear()
        'Load up the array with the reversed images
        For i As Integer = (PicArray1.Count - 1) To 0 Step -1
            ' Only references are copied, so both lists share the same frame bitmaps.
            PicArray2.Add(PicArray1.Item(i))
        Next
        'Clear the array so we now have the new sequence
        PicArray1.Clear()
        'Transfer the resequenced array
        For Each item In PicArray2
            PicArray1.Add(item)
        Next

        pbOutput.Image = PicArray1.Item(0)
        pbOutput.Refresh()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PicArray2.Add(btnBack)
        PicArray2.Add(Label1)
    End Sub

End Class
