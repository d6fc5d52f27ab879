Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Compresses bytes in the gzip format.
''' </summary>
Public Class Compress

    Public Function CompressByte(ByVal byteSource As Byte()) As Byte()
        Using ms As New MemoryStream()
            ' The gzip stream must be closed before the bytes are read, so its last block is written.
            Using gz As New GZipStream(ms, CompressionMode.Compress, True)
                gz.Write(byteSource, 0, byteSource.Length)
            End Using
            Return ms.ToArray()
        End Using
    End Function

End Class
