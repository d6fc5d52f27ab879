Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions

' 007's page served as the README starts it (fastcgi-mono-server4, the ASP.NET host, behind nginx),
' on ports of the test's own, and used through 127.0.0.1.
Public Class FileTransferTests
    Implements IDisposable

    ''' <summary>
    ''' Site is the page folder and the working folder of both processes; Conf is this test's nginx
    ''' config; Url is the page reached through nginx.
    ''' </summary>
    Private ReadOnly Site, Conf, Url As String
    Private ReadOnly Host As Process

    Public Sub New()
        ' Starts at the test assembly's folder and climbs until a parent holds the project folder;
        ' at the root GetDirectoryName returns Nothing, and Path.Combine then throws.
        Dim dir = Path.GetDirectoryName(New Uri(GetType(FileTransferTests).Assembly.CodeBase).LocalPath)
        While Not Directory.Exists(Path.Combine(dir, "007_FileTransferFileTransfer"))
            dir = Path.GetDirectoryName(dir)
        End While
        Site = Path.Combine(dir, "007_FileTransferFileTransfer", "src", "site")
        ' Two free ports: one where nginx listens, one for the FastCGI socket between nginx and
        ' the host.
        Dim web = FreePort(), fcgi = FreePort()
        Url = "http://127.0.0.1:" & web & "/Default.aspx"
        Conf = Path.Combine(Path.GetTempPath(), "filetransfer" & web & ".conf")
        ' A copy of the site's nginx.conf, with the fixed ports and temp path replaced and named
        ' after the web port, so separate runs do not share ports or files.
        File.WriteAllText(Conf, File.ReadAllText(Path.Combine(Site, "nginx.conf")).Replace("127.0.0.1:8080", "127.0.0.1:" & web) _
            .Replace("127.0.0.1:9000", "127.0.0.1:" & fcgi).Replace("/tmp/filetransfer-nginx", "/tmp/filetransfer-nginx" & web))
        ' Only the host's process is kept; nginx is stopped later through its own stop signal.
        Host = Start("fastcgi-mono-server4", "/applications=/:. /socket=tcp:127.0.0.1:" & fcgi)
        Start("nginx", "-p . -c " & Conf)
        ' Tries up to 240 times, 250 ms apart, about a minute in all; a WebException means the
        ' page is not ready yet. After the last try the constructor returns anyway.
        For i = 1 To 240
            Try
                Using c As New WebClient()
                    c.DownloadString(Url)
                End Using
                Exit For
            Catch ex As WebException
                Threading.Thread.Sleep(250)
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The same -p and -c let the stop signal reach the nginx started with this config.
        Start("nginx", "-p . -c " & Conf & " -s stop").WaitForExit(10000)
        Host.Kill()
        Host.WaitForExit(10000)
        File.Delete(Conf)
    End Sub

    Private Function Start(ByVal program As String, ByVal arguments As String) As Process
        ' Both processes run in Site, so "-p ." and "/applications=/:." mean the site folder.
        Return Process.Start(New ProcessStartInfo(program, arguments) With {.WorkingDirectory = Site, .UseShellExecute = False})
    End Function

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    ' Posts the page's form with one file, as the browser does, and returns the page's answer.
    Private Function Upload(ByVal name As String, ByVal content As Byte()) As String
        Dim page As String
        Using c As New WebClient()
            ' The page is fetched first to get the hidden ASP.NET state fields, which the post
            ' must send back.
            page = c.DownloadString(Url)
        End Using
        Dim boundary = "----" & Guid.NewGuid().ToString("N")
        Dim head As New StringBuilder()
        For Each hidden As String In {"__VIEWSTATE", "__EVENTVALIDATION"}
            ' Each hidden value is taken from the page's value attribute; if it is not found, an
            ' empty value is sent.
            head.Append("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & hidden & """" & vbCrLf & vbCrLf &
                        Regex.Match(page, "id=""" & hidden & """ value=""([^""]*)""").Groups(1).Value & vbCrLf)
        Next
        ' Sends the button's name and value, as a browser does when that button submits the form,
        ' so the page handles an Upload.
        head.Append("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""UploadButton""" & vbCrLf & vbCrLf & "Upload" & vbCrLf)
        head.Append("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""FileInput""; filename=""" & name & """" & vbCrLf &
                    "Content-Type: text/plain" & vbCrLf & vbCrLf)
        ' The body is the ASCII head, then the raw content bytes, then the closing boundary; the
        ' content is not encoded.
        Dim body = Encoding.ASCII.GetBytes(head.ToString()).Concat(content).Concat(Encoding.ASCII.GetBytes(vbCrLf & "--" & boundary & "--" & vbCrLf)).ToArray()
        Using c As New WebClient()
            c.Headers(HttpRequestHeader.ContentType) = "multipart/form-data; boundary=" & boundary
            Dim answer = Encoding.UTF8.GetString(c.UploadData(Url, "POST", body))
            ' Only the HTML-decoded text of the pre element with id Result is returned, or an
            ' empty string if there is none.
            Return WebUtility.HtmlDecode(Regex.Match(answer, "<pre id=""Result"">([\s\S]*?)</pre>").Groups(1).Value)
        End Using
    End Function

    <Fact>
    Public Sub UploadSavesThePostedFileOrSaysWhyNot()
        Dim saved = Path.Combine(Site, "files", "upload-test.txt")
        Try
            Dim answer = Upload("upload-test.txt", Encoding.ASCII.GetBytes("hello upload" & vbLf))
            Assert.StartsWith("File Upload Complete" & vbCrLf & "ClientFilePath: upload-test.txtFileExtension: .txtContent_Type: text/plain", answer)
            ' The fields after the first line run together; 13 bytes is "hello upload" (12) plus
            ' the line feed.
            Assert.EndsWith("FileSize: 13 BFileSizeActual: 13", answer)
            Assert.Equal("hello upload" & vbLf, File.ReadAllText(saved))

            Assert.Equal("File must be larger than 0 kbs", Upload("empty.txt", New Byte() {}))
            Assert.Equal("Invalid file name", Upload("../outside.txt", Encoding.ASCII.GetBytes("x")))
            ' The ../ name is refused, and no file is written outside the files folder.
            Assert.False(File.Exists(Path.Combine(Site, "outside.txt")))
        Finally
            ' The uploaded file is removed even if an assert fails.
            File.Delete(saved)
        End Try
    End Sub

    <Fact>
    Public Sub DownloadSendsTheFileAsAnAttachmentOrSaysItIsMissing()
        Using c As New WebClient()
            Assert.Equal(File.ReadAllBytes(Path.Combine(Site, "files", "sample.txt")), c.DownloadData(Url & "?download=sample.txt"))
            Assert.Equal("attachment; filename=""sample.txt""", c.ResponseHeaders("content-disposition"))
            Assert.Equal("application/octet-stream; charset=UTF-8", c.ResponseHeaders("Content-Type"))
            ' For a missing file the message comes first, followed by the normal page.
            Assert.StartsWith("File does not exist<!DOCTYPE html>", c.DownloadString(Url & "?download=missing.txt"))
        End Using
    End Sub

End Class
