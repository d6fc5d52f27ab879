' The page's side of the class: site/Default.aspx holds a file input, an upload button and a
' download form; the files are kept in the site's files folder.
Partial Public Class File

    Protected FileInput As HtmlInputFile
    Protected Result As HtmlGenericControl

    Private ReadOnly Property Files_Folder() As String
        Get
            Return Server.MapPath("~/files/")
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim Name As String = Request.QueryString("download")
        If Not String.IsNullOrEmpty(Name) Then
            Download(Name, Files_Folder, 1024)
        End If
    End Sub

    Protected Sub UploadButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Result.InnerText = Upload(Files_Folder, FileInput)
    End Sub

End Class
