Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text

Public Class MyWSTests

    ''' <summary>
    ''' The server assembly is loaded by name, and its forms are created through reflection.
    ''' </summary>
    Private Shared ReadOnly WS As Assembly = Assembly.Load("MyWS")

    Private Shared Function NewForm(ByVal name As String) As Form
        ' Passing True allows a non-public constructor.
        Return CType(Activator.CreateInstance(WS.GetType("MyWS." & name), True), Form)
    End Function

    ' A client on this machine sends the request; the form's messages are pumped until the server closes.
    Private Shared Function Request(ByVal port As Integer, ByVal text As String) As Byte()
        Dim client As Task(Of Byte()) = Task.Run(Function()
                                                     Using c As New TcpClient("127.0.0.1", port), got As New MemoryStream()
                                                         Dim b() As Byte = Encoding.ASCII.GetBytes(text)
                                                         c.GetStream().Write(b, 0, b.Length)
                                                         ' CopyTo reads until the server closes the
                                                         ' connection, so the bytes hold the whole response.
                                                         c.GetStream().CopyTo(got)
                                                         Return got.ToArray()
                                                     End Using
                                                 End Function)
        Dim limit As Date = Now.AddSeconds(10)
        ' The form's messages are pumped on this thread while the client runs, for at most 10
        ' seconds; after that Result waits for the task.
        Do Until client.IsCompleted OrElse Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return client.Result
    End Function

    Private Shared Function Page(ByVal port As Integer, ByVal text As String) As String
        Return Encoding.ASCII.GetString(Request(port, text))
    End Function

    <Fact>
    Public Sub ServesRootAndVirtualFoldersCountsLogsAndKeepsSettings()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(dir)
        ' Byte i of the file holds the value i, so any changed, dropped or added byte breaks the
        ' equality checks.
        Dim data(255) As Byte
        For i As Integer = 0 To 255 : data(i) = CByte(i) : Next
        File.WriteAllBytes(Path.Combine(dir, "data.bin"), data)
        ' Settings are stored before the form opens: the virtual folder tst points to the temp
        ' folder, and both logs are on.
        SaveSetting("MyWS", "VirtualDirs", "tst", dir)
        SaveSetting("MyWS", "Logs", "Server", "1")
        SaveSetting("MyWS", "Logs", "Requests", "1")
        ' Binding to port 0 gets a free port from the system; the listener is stopped at once so
        ' the server can take that port.
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        Dim f As Form = NewForm("frmMain")
        Try
            f.Show()
            Dim dirs As ListView = CType(GetMember(f, "lstvwVirtualDirs"), ListView)
            Assert.Equal({"Root", "tst"}, dirs.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
            CType(GetMember(f, "txtPortNo"), TextBox).Text = CStr(port)
            Click(f, "cmdStartStop_Click")

            Assert.Equal(data, Request(port, "GET /tst/data.bin HTTP/1.0" & vbCrLf & vbCrLf))
            ' POST is served like GET, and the upper-case /TST still maps to tst.
            Assert.Equal(data, Request(port, "POST /TST/data.bin HTTP/1.0" & vbCrLf & "Content-Length: 0" & vbCrLf & vbCrLf))
            Assert.Contains("Root folder's default document", Page(port, "GET / HTTP/1.0" & vbCrLf & vbCrLf))
            Assert.Contains("No default document", Page(port, "GET /tst/ HTTP/1.0" & vbCrLf & vbCrLf))
            Assert.Contains("File not found", Page(port, "GET /tst/none.html HTTP/1.0" & vbCrLf & vbCrLf))
            ' A path that climbs out of the virtual folder with .. gets the same "File not found"
            ' page.
            Assert.Contains("File not found", Page(port, "GET /tst/../../etc/hostname HTTP/1.0" & vbCrLf & vbCrLf))
            Assert.Contains("Unknown request", Page(port, "PUT / HTTP/1.0" & vbCrLf & vbCrLf))
            ' Each of the seven requests above counts as one connection.
            Assert.Equal("7", CType(GetMember(f, "lblTotalConnections"), Label).Text)

            Click(f, "cmdStartStop_Click")
            ' The log is written next to the server assembly: its first line records the start,
            ' the second the accepted connection, and the last the stop.
            Dim log As String = Path.Combine(Path.GetDirectoryName(WS.Location), "Connections.log")
            Dim lines() As String = File.ReadAllLines(log)
            Assert.EndsWith(" - Server Started", lines(0))
            Assert.EndsWith(" - Connection Request Accepted for 127.0.0.1", lines(1))
            Assert.EndsWith(" - Server Stopped", lines(lines.Length - 1))
            Click(f, "cmdClearLog_Click")
            Assert.False(File.Exists(log))

            f.Close()
            ' Closing the form stores the port in use and keeps the Requests log setting.
            Assert.Equal(CStr(port), GetSetting("MyWS", "Config", "Port"))
            Assert.Equal("1", GetSetting("MyWS", "Logs", "Requests"))
        Finally
            f.Dispose()
            ' DeleteSetting removes all MyWS settings, so no test sees another's folders.
            DeleteSetting("MyWS")
        End Try
    End Sub

    <Fact>
    Public Sub FolderRowsRenameDeleteAndTheCategoryListSwitchesPages()
        Dim dir As String = Path.GetTempPath()
        SaveSetting("MyWS", "VirtualDirs", "a", dir)
        Dim f As Form = NewForm("frmMain")
        Try
            f.Show()
            Dim cats As ListView = CType(GetMember(f, "lstViewCat"), ListView)
            cats.FocusedItem = cats.Items(2)
            ' With the third category focused, the click shows only the third of the three pages;
            ' picPage is indexed by Short.
            Click(f, "lstViewCat_ItemClick")
            Dim pages As Object = GetMember(f, "picPage")
            Assert.Equal({False, False, True}, Enumerable.Range(0, 3).Select(Function(i) CType(pages(CShort(i)), Panel).Visible).ToArray())

            Dim dirs As ListView = CType(GetMember(f, "lstvwVirtualDirs"), ListView)
            dirs.FocusedItem = dirs.Items(0)
            Dim e As New LabelEditEventArgs(0)
            ' The Root row may not be renamed, so its edit is cancelled before it starts.
            Run(f, "lstvwVirtualDirs_BeforeLabelEdit", dirs, e)
            Assert.True(e.CancelEdit)

            dirs.FocusedItem = dirs.Items(1)
            Run(f, "lstvwVirtualDirs_AfterLabelEdit", dirs, New LabelEditEventArgs(1, "b"))
            dirs.Items(1).Text = "b"
            Run(f, "lstvwVirtualDirs_AfterLabelEdit", dirs, New LabelEditEventArgs(1))
            Assert.Equal("", GetSetting("MyWS", "VirtualDirs", "a"))
            ' After the two AfterLabelEdit calls, the stored path has moved from key a to key b.
            Assert.Equal(dir, GetSetting("MyWS", "VirtualDirs", "b"))
            ' Deleting the focused row removes it and its setting, leaving only Root.
            Click(f, "cmdVirtualDirDelete_Click")
            Assert.Equal(1, dirs.Items.Count)
            Assert.Equal("", GetSetting("MyWS", "VirtualDirs", "b"))

            Dim d As Form = NewForm("frmDefVirtualDefinition")
            d.Show()
            ' Setting DirectoryPath moves the folder list to the full form of that path.
            SetProperty(d, "DirectoryPath", dir)
            Assert.Equal(Path.GetFullPath(dir), CType(GetMember(d, "dirVirtual"), Microsoft.VisualBasic.Compatibility.VB6.DirListBox).Path)
            ' Cancel clears DirectoryPath and closes with DialogResult.Cancel.
            Click(d, "cmdCancel_Click")
            Assert.Equal("", GetMember(d, "DirectoryPath"))
            Assert.Equal(DialogResult.Cancel, d.DialogResult)
            d.Dispose()
        Finally
            f.Dispose()
            DeleteSetting("MyWS")
        End Try
    End Sub

    <Fact>
    Public Sub ARefusedRenameOfRootChangesNoSettingAndAClickOnRootStartsNone()
        SaveSetting("MyWS", "VirtualDirs", "a", Path.GetTempPath())
        Dim f As Form = NewForm("frmMain")
        Try
            f.Show()
            Dim dirs As ListView = CType(GetMember(f, "lstvwVirtualDirs"), ListView)
            dirs.FocusedItem = dirs.Items(0)
            dirs.Items(0).BeginEdit()                     ' refused; Mono raises AfterLabelEdit all the same
            Assert.Equal("Root", dirs.Items(0).Text)
            Assert.Equal("", GetSetting("MyWS", "VirtualDirs", "Root"))
            Click(f, "lstvwVirtualDirs_Click")            ' a click on the selected Root starts no rename on Mono
            ' Label editing is switched on only when a row other than Root is focused.
            Assert.False(dirs.LabelEdit)
            dirs.FocusedItem = dirs.Items(1)
            Click(f, "lstvwVirtualDirs_Click")
            Assert.True(dirs.LabelEdit)
        Finally
            f.Dispose()
            DeleteSetting("MyWS")
        End Try
    End Sub

    ''' <summary>
    ''' Sets a public or non-public instance property by name through reflection.
    ''' </summary>
    Private Shared Sub SetProperty(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).SetValue(o, value)
    End Sub

End Class
