''' <summary>
''' Windows form that compresses or decompresses one chosen file into a chosen folder. The browse
''' buttons fill two text boxes from the file and folder dialogs. The compress and decompress
''' handlers read those boxes, check that the file and folder exist, and pass the whole file's bytes
''' to Compress.CompressByte or Decomp.DecompressByte. The result is written in one call under a
''' name taken from the source: compressing appends ".zip", and decompressing drops the last
''' extension. Errors are shown in message boxes and not passed on.
''' </summary>
Public Class Form_Test

    Private Sub btnBrowseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseFile.Click
        OpenFileDialog1.ShowDialog()
        ' The dialog's result is not checked, so whatever FileName holds when the dialog closes
        ' goes into the box; the compress and decompress handlers check the path before using it.
        txtFilePath.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub btnBrowseFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseFolder.Click
        FolderBrowserDialog1.ShowDialog()
        txtDestainationFolder.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub btnCompress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompress.Click

        Dim gz As New Compress
        Dim compressedByte As Byte()
        Dim byteToCompress As Byte()

        ' Both checks run before any file is read, and each returns focus to the box that failed,
        ' so nothing is written when either path is invalid.
        If Not System.IO.File.Exists(Me.txtFilePath.Text) Then
            MsgBox("Please specify the valid file path to compress")
            txtFilePath.Focus()
            Exit Sub
        End If

        If Not System.IO.Directory.Exists(Me.txtDestainationFolder.Text) Then
            MsgBox("Please specify the valid path of destination folder")
            txtDestainationFolder.Focus()
            Exit Sub
        End If

        Try

            ' Keeps the text after the last backslash (or slash, as Mono's dialogs give), so
            ' "C:\data\a.txt" gives "a.txt". With neither, -1 + 1 = 0 keeps the whole string.
            Dim FileName As String = txtFilePath.Text.Substring(txtFilePath.Text.LastIndexOfAny({"\"c, "/"c}) + 1)

            byteToCompress = System.IO.File.ReadAllBytes(txtFilePath.Text)
            compressedByte = gz.CompressByte(byteToCompress)
            ' The output name is the folder, a backslash, the file name and ".zip", so "C:\out"
            ' and "a.txt" give "C:\out\a.txt.zip", a name the decompress handler turns back into
            ' "a.txt".
            System.IO.File.WriteAllBytes(txtDestainationFolder.Text & "\" & FileName & ".zip", compressedByte)
            MsgBox("File compressed successfully and placed in destination folder", , "Compression")

        Catch ex As Exception
            ' ToString includes the exception type and stack trace, while the decompress handler
            ' shows only Message.
            MsgBox("Compression failed. Reason: " & ex.ToString)
        End Try

    End Sub

    Private Sub btnDecompress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDecompress.Click

        Dim gz As New Decomp
        Dim decompressedByte As Byte()

        If Not System.IO.File.Exists(Me.txtFilePath.Text) Then
            MsgBox("Please specify the valid file path to decompress")
            txtFilePath.Focus()
            Exit Sub
        End If

        If Not System.IO.Directory.Exists(Me.txtDestainationFolder.Text) Then
            MsgBox("Please specify the valid path of destination folder")
            txtDestainationFolder.Focus()
            Exit Sub
        End If

        Try

            Dim FileName As String = txtFilePath.Text.Substring(txtFilePath.Text.LastIndexOfAny({"\"c, "/"c}) + 1)
            ' Drops only the last extension, so "report.txt.zip" becomes "report.txt". With no
            ' dot, LastIndexOf returns -1 and Remove throws, and the Catch below shows that error's
            ' message.
            FileName = FileName.Remove(FileName.LastIndexOf("."))
            ' The first Catch's filter tests decompressedByte, so once this assignment is done, an
            ' IOException from the write below goes to the general Catch.
            decompressedByte = gz.DecompressByte(System.IO.File.ReadAllBytes(txtFilePath.Text))
            System.IO.File.WriteAllBytes(txtDestainationFolder.Text & "\" & FileName, decompressedByte)
            MsgBox("File decompressed successfully and placed in destination folder", , "Decompression")

        ' Data that is not gzip stops DecompressByte with an InvalidDataException, on Mono with an
        ' IOException.
        Catch ex As Exception When TypeOf ex Is System.IO.InvalidDataException OrElse (TypeOf ex Is System.IO.IOException AndAlso decompressedByte Is Nothing)
            MsgBox("Decompression failed. Reason: File used to decompress may not have gzip compression format")
        Catch ex As Exception
            MsgBox("Decompression failed. Reason: " & ex.Message)
        End Try


    End Sub
End Class
