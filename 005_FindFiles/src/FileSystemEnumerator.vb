Imports System.IO
Imports System.Collections.Generic

''' <summary>
''' Enumerates the files under a path that match a pattern, in that folder only or in all its
''' subfolders, one at a time, so the caller can show each file and stop between files.
''' </summary>
Public Class FileSystemEnumerator
    Implements IDisposable

    Private ReadOnly m_sPath As String
    Private ReadOnly m_sPattern As String
    Private ReadOnly m_bSubdirs As Boolean
    Private m_bDisposed As Boolean

    Public Sub New(ByVal path As String, ByVal pattern As String, ByVal includeSubdirs As Boolean)
        m_sPath = path
        m_sPattern = pattern
        m_bSubdirs = includeSubdirs
    End Sub

    ''' <summary>
    ''' The matching files, folder by folder. A missing start folder throws; a subfolder that
    ''' cannot be read is passed over.
    ''' </summary>
    Public Iterator Function Matches() As IEnumerable(Of FileInfo)
        Dim pending As New Stack(Of DirectoryInfo)
        Dim root As New DirectoryInfo(m_sPath)
        If Not root.Exists Then
            Throw New DirectoryNotFoundException(String.Format("Directory not found: {0}", m_sPath))
        End If
        pending.Push(root)
        While pending.Count > 0 AndAlso Not m_bDisposed
            Dim dir As DirectoryInfo = pending.Pop()
            Dim files As FileInfo() = Nothing
            Dim subdirs As DirectoryInfo() = Nothing
            Try
                files = dir.GetFiles(m_sPattern)
                If m_bSubdirs Then subdirs = dir.GetDirectories()
            Catch ex As UnauthorizedAccessException
                If dir Is root Then Throw
                Continue While
            End Try
            For Each fi As FileInfo In files
                If m_bDisposed Then Exit While
                Yield fi
            Next
            If subdirs IsNot Nothing Then
                For i As Integer = subdirs.Length - 1 To 0 Step -1
                    ' Linked folders are not followed, so a link back up the tree cannot loop.
                    If (subdirs(i).Attributes And FileAttributes.ReparsePoint) = 0 Then pending.Push(subdirs(i))
                Next
            End If
        End While
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_bDisposed = True
    End Sub
End Class
