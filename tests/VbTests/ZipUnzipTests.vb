Imports System.IO

Public Class ZipUnzipTests

    <Fact>
    Public Sub CompressThenDecompressGivesBackTheFileAndOtherFilesAreRefused()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "zipunzip_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "back"))
        Dim original As Byte() = Enumerable.Range(0, 5000).Select(Function(i) CByte((i * 7) Mod 251)).ToArray()
        File.WriteAllBytes(Path.Combine(dir, "data.bin"), original)
        Using form As New ZipUnzip_VB.Form_Test()
            form.Show()
            Dim filePath As TextBox = CType(GetMember(form, "txtFilePath"), TextBox)
            Dim folder As TextBox = CType(GetMember(form, "txtDestainationFolder"), TextBox)

            filePath.Text = Path.Combine(dir, "missing.bin")
            Assert.Equal({"Please specify the valid file path to compress"}, AnswerMessages(Sub() Click(form, "btnCompress_Click")))
            filePath.Text = Path.Combine(dir, "data.bin")
            folder.Text = Path.Combine(dir, "nowhere")
            Assert.Equal({"Please specify the valid path of destination folder"}, AnswerMessages(Sub() Click(form, "btnDecompress_Click")))

            folder.Text = dir
            Assert.Equal({"File compressed successfully and placed in destination folder"}, AnswerMessages(Sub() Click(form, "btnCompress_Click")))
            Dim zipped As Byte() = File.ReadAllBytes(Path.Combine(dir, "data.bin.zip"))
            Assert.Equal({CByte(&H1F), CByte(&H8B)}, zipped.Take(2))    ' gzip signature

            filePath.Text = Path.Combine(dir, "data.bin.zip")
            folder.Text = Path.Combine(dir, "back")
            Assert.Equal({"File decompressed successfully and placed in destination folder"}, AnswerMessages(Sub() Click(form, "btnDecompress_Click")))
            Assert.Equal(original, File.ReadAllBytes(Path.Combine(dir, "back", "data.bin")))

            filePath.Text = Path.Combine(dir, "data.bin")
            Assert.Equal({"Decompression failed. Reason: File used to decompress may not have gzip compression format"}, AnswerMessages(Sub() Click(form, "btnDecompress_Click")))
        End Using
    End Sub

End Class
