Imports System.IO

Public Class BmpManipulationTests

    ''' <summary>
    ''' Reads one pixel near the corner of the shown frame; each frame of the sample is told apart
    ''' by that colour alone.
    ''' </summary>
    Private Shared Function Shown(ByVal f As BmpManipulation.Form1) As Color
        Return CType(CType(GetMember(f, "pbOutput"), PictureBox).Image, Bitmap).GetPixel(2, 2)
    End Function

    <Fact>
    Public Sub GifFramesStepWrapReverseAndSave()
        Dim f As New BmpManipulation.Form1()
        f.Show()
        Dim gif As Image = Image.FromFile(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Images", "Sample.gif"))
        SetMember(f, "OriginalGif", gif)
        ' Rip splits the GIF into PicArray1, and the sample has 3 frames.
        f.Rip()
        Assert.Equal(3, CType(GetMember(f, "PicArray1"), ArrayList).Count)
        ' Frame 0 is shown by hand so that the stepping starts from the first frame.
        CType(GetMember(f, "pbOutput"), PictureBox).Image = CType(CType(GetMember(f, "PicArray1"), ArrayList)(0), Image)

        Click(f, "btnForward_Click")
        Assert.Equal(Color.FromArgb(0, 255, 0).ToArgb(), Shown(f).ToArgb())
        ' Two more steps from the green frame wrap past the end back to frame 0, which is red;
        ' Back then wraps the other way to the blue last frame.
        Click(f, "btnForward_Click")
        Click(f, "btnForward_Click")
        Assert.Equal(Color.Red.ToArgb(), Shown(f).ToArgb())
        Click(f, "btnBack_Click")
        Assert.Equal(Color.Blue.ToArgb(), Shown(f).ToArgb())
        ' Reverse leaves the shown frame as it is.
        Click(f, "btnReverse_Click")
        Assert.Equal(Color.Blue.ToArgb(), Shown(f).ToArgb())

        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(dir)
        Dim here As String = Environment.CurrentDirectory
        Try
            ' Save writes MyFile.jpg to the current directory, so that directory is pointed at a
            ' fresh temporary folder and restored afterwards.
            Environment.CurrentDirectory = dir
            Click(f, "SaveToolStripMenuItem_Click")
            Assert.True(File.Exists(Path.Combine(dir, "MyFile.jpg")))
        Finally
            Environment.CurrentDirectory = here
            f.Close()
        End Try
    End Sub

End Class
