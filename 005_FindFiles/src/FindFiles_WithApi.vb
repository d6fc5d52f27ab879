Imports System.IO

''' <summary>
''' Form1's recursive search: walks the base folder and its subfolders, reports each folder
''' with the count of files searched so far to Form1.ProgressData and each file whose name
''' matches the pattern to Form1.MatchFound, and ends when TimerStopRequested is set.
''' </summary>
Module FindFiles_WithApi

    Private nSearched As Integer

    Public Sub Find_WithAPI_Recursive(ByVal basePath As String, ByVal pattern As String)
        nSearched = 0
        SearchFolder(basePath, pattern)
    End Sub

    ''' <returns>False once a stop is requested.</returns>
    Private Function SearchFolder(ByVal dirPath As String, ByVal pattern As String) As Boolean
        Dim files As String(), subdirs As String()
        Try
            files = Directory.GetFiles(dirPath)
            subdirs = Directory.GetDirectories(dirPath)
        Catch ex As UnauthorizedAccessException
            Return True
        End Try

        Form1.ProgressData(dirPath, nSearched)
        For Each f As String In files
            nSearched += 1
            If LikePattern(Path.GetFileName(f), pattern) Then Form1.MatchFound(New FileInfo(f))
        Next
        Form1.ProgressData(dirPath, nSearched)
        ' Lets Stop search be clicked while the search runs on the form's thread.
        Application.DoEvents()
        If FindFiles_Native.TimerStopRequested Then Return False

        For Each d As String In subdirs
            If (File.GetAttributes(d) And FileAttributes.ReparsePoint) = 0 Then
                If Not SearchFolder(d, pattern) Then Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' File pattern test as the file system does it: * any run of characters, ? one
    ''' character, case ignored.
    ''' </summary>
    Private Function LikePattern(ByVal name As String, ByVal pattern As String) As Boolean
        Dim vbPattern As String = pattern.Replace("[", "[[]").Replace("#", "[#]")
        Return name.ToLowerInvariant() Like vbPattern.ToLowerInvariant()
    End Function

End Module
