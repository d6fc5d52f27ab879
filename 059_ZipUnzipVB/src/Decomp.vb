Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Restores bytes compressed in the gzip format; bytes in another format throw.
''' </summary>
Public Class Decomp

    Public Function DecompressByte(ByVal byteCompressed As Byte()) As Byte()
        Using gz As New GZipStream(New MemoryStream(byteCompressed), CompressionMode.Decompress), ms As New MemoryStream()
            gz.CopyTo(ms)
            Return ms.ToArray()
        End Using
    End Function

End Class
