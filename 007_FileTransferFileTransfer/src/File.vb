Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.HtmlControls
Imports System.IO
Imports Scripting
Imports ADODB

Public Class File : Inherits System.Web.UI.Page

    ''' <summary>
    ''' Saves the posted file and returns a status text instead of throwing. The folder is joined to
    ''' the file name by plain concatenation, so it must end with a separator.
    ''' </summary>
    Public Function Upload(ByVal File_Save_Location As String, ByVal Control_ID As HtmlInputFile) As String
        Dim Control As HtmlInputFile = Control_ID
        Dim File_Date As System.Web.HttpPostedFile = Control.PostedFile
        ' An empty or absent upload has ContentLength 0 and goes straight to the final message.
        If File_Date.ContentLength > 0 Then
            Dim Full_Client_File_Path, Content_Type, ClientFileDot, ClientlastBackslash, Ext, File_Name, Server_File_Path, Actual_File_Size, Server_File_Size As String
            Full_Client_File_Path = File_Date.FileName
            ' InStrRev gives 0 when the character is missing. The positions are held in String
            ' variables and converted back where they are used.
            ClientFileDot = InStrRev(Full_Client_File_Path, ".")
            ClientlastBackslash = InStrRev(Full_Client_File_Path, "\")
            If CInt(ClientFileDot) > 0 Then
                ' Mid starts at the dot, so the extension keeps it: for "C:\docs\a.txt" Ext is
                ' ".txt".
                Ext = Mid(Full_Client_File_Path, ClientFileDot, Len(Full_Client_File_Path))
            Else
                Ext = ""
            End If
            ' With no backslash the position is 0, so Mid starts at 1 and returns the whole client
            ' name. For "C:\docs\a.txt" it gives "a.txt".
            File_Name = Mid(Full_Client_File_Path, ClientlastBackslash + 1, Len(Full_Client_File_Path))
            Content_Type = File_Date.ContentType
            Server_File_Path = File_Save_Location & File_Name
            ' Names that resolve outside the save folder, such as ones containing "..", are
            ' rejected before anything is written.
            If Not IsInsideFolder(File_Save_Location, Server_File_Path) Then
                Upload = "Invalid file name"
                Exit Function
            End If
            Try
                File_Date.SaveAs(Server_File_Path)
            Catch ex As Exception
                ' A save failure comes back as the exception's message instead of the status text.
                Upload = ex.Message
                Exit Function
            End Try
            ' The size reported is the length read back from disk, which Size then turns into a
            ' readable form.
            Actual_File_Size = FileLen(Server_File_Path)
            Server_File_Size = Size(Actual_File_Size)
            ' Only the first label is followed by a line break; the other labels are joined
            ' directly to the values before them.
            Upload = "File Upload Complete" & vbCrLf & _
            "ClientFilePath: " & Full_Client_File_Path & _
            "FileExtension: " & Ext & _
            "Content_Type: " & Content_Type & _
            "ServerFilePath: " & Server_File_Path & _
            "FileSize: " & Server_File_Size & _
            "FileSizeActual: " & Actual_File_Size
        Else
            Upload = "File must be larger than 0 kbs"
        End If
    End Function

    Private Function IsInsideFolder(ByVal Folder As String, ByVal Full_Path As String) As Boolean
        Try
            Dim Base As String = Path.GetDirectoryName(Path.GetFullPath(Folder & "_"))
            If Not Base.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                Base &= Path.DirectorySeparatorChar
            End If
            Return Path.GetFullPath(Full_Path).StartsWith(Base, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Picks the unit by byte range: 1536 bytes gives 1536/1024 = 1.5, which is shown as "1.5 KB".
    ''' </summary>
    Private Function Size(ByVal Bytes As Long) As String
        Select Case Bytes
            Case 0 To 1023
                Size = (CStr(Bytes) & " B")
            Case 1024 To 1048575
                Size = (Format(Bytes / 1024, ".##") & " KB")
            Case 1048576 To 1073741824
                Size = (Format(Bytes / 1048576, ".##") & " MB")
            Case Is > 1073741824
                Size = (Format(Bytes / 1073741824, ".##") & " GB")
                Exit Select
        End Select
    End Function

    Public Function Download(ByVal File_Name As String, ByVal File_Path As String, ByVal BlockSize As Integer) As String
        Dim File_Full_Path As String
        File_Full_Path = File_Path & File_Name
        ' This uses the same containment check as Upload, so a name with ".." is reported as
        ' missing. On success the return value is never assigned.
        If Not IsInsideFolder(File_Path, File_Full_Path) OrElse Not System.IO.File.Exists(File_Full_Path) Then
            Context.Response.Write("File does not exist")
            Download = "File does not exist"
        Else
            Dim lngPrevPos As Integer, lngSize As Long
            Dim bolb As Integer = BlockSize
            Dim strStream As ADODB.Stream
            Dim File_Read As Scripting.File
            Dim File_System As New FileSystemObject
            lngPrevPos = 0
            File_Read = File_System.GetFile(File_Full_Path)
            lngSize = File_Read.Size
            ' The headers and length are sent and flushed before any content is read, so the
            ' client learns the full size first.
            Context.Response.Expires = 0
            Context.Response.Buffer = True
            Context.Response.Clear()
            Context.Response.ContentType = "application/octet-stream"
            Context.Response.AddHeader("content-disposition", "attachment; filename=""" & File_Name & """")
            Context.Response.AddHeader("Content-Length", lngSize)
            Context.Response.Charset = "UTF-8"
            Context.Response.Flush()
            strStream = New ADODB.Stream
            strStream.Open()
            strStream.Type = ADODB.StreamTypeEnum.adTypeBinary 'Binary Data
            strStream.LoadFromFile(File_Full_Path)
            ' Full blocks are sent while more than one block remains, then the remainder. With
            ' 2500 bytes and BlockSize 1000, the loop sends two 1000-byte blocks and the last
            ' write sends 500.
            While (lngSize > bolb + lngPrevPos)
                lngPrevPos = lngPrevPos + bolb
                Context.Response.BinaryWrite(strStream.Read(bolb))
                Context.Response.Flush()
            End While
            Context.Response.BinaryWrite(strStream.Read(lngSize - lngPrevPos))
            Context.Response.Flush()
            strStream.Close()
            ' Ending the response keeps page markup from following the file bytes.
            Context.Response.End()
            strStream = Nothing
            File_System = Nothing
        End If
    End Function
End Class
