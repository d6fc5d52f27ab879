Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds one entry per accept socket, numbered from 1. GetFreeConnectionIndex pairs entry n
    ''' with sckServer(n), and the entry's Used flag says whether that socket is serving a client.
    ''' sckServer(0) is kept as the listener.
    ''' </summary>
    Private mConnections As clsConnections = New clsConnections
    ''' <summary>
    ''' Counts the connections accepted since the form loaded and is shown in lblTotalConnections.
    ''' </summary>
    Private mTotalRequests As Short
    ''' <summary>
    ''' Set once in frmMain_Load to Connections.log in the application folder. LogEvent, cmdViewLog
    ''' and cmdClearLog all read it.
    ''' </summary>
    Private cLogFileName As String
    Private Sub cmdClearLog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClearLog.Click
        'Deletes the log file.
        If Len(Dir(cLogFileName, FileAttribute.Normal)) Then
            Kill(cLogFileName)
        Else
            'log file doesn't exist, do nothing
        End If
    End Sub

    ''' <summary>
    ''' Loads the focused row's name and path into the dialog and shows it modally. If the dialog
    ''' comes back with a path, it moves the row's registry entry to the possibly new name.
    ''' </summary>
    Private Sub cmdEditVirtualDir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEditVirtualDir.Click
        frmDefVirtualDefinition.Activate()
        frmDefVirtualDefinition.DirectoryName = lstvwVirtualDirs.FocusedItem.Text
        frmDefVirtualDefinition.DirectoryPath = lstvwVirtualDirs.FocusedItem.SubItems(1).Text
        frmDefVirtualDefinition.ShowDialog()

        ' An empty DirectoryPath after the dialog closes is treated as a cancel, so the row and
        ' the settings stay as they were.
        If Len(frmDefVirtualDefinition.DirectoryPath) Then
            ' The old key is deleted before the row text is overwritten below, because the row
            ' text is the only place the old name is held. A rename therefore leaves no stale
            ' registry entry.
            DeleteSetting((My.Application.Info.AssemblyName), "VirtualDirs", lstvwVirtualDirs.FocusedItem.Text)
            lstvwVirtualDirs.FocusedItem.Text = frmDefVirtualDefinition.DirectoryName
            lstvwVirtualDirs.FocusedItem.SubItems(1).Text = frmDefVirtualDefinition.DirectoryPath
            SaveSetting((My.Application.Info.AssemblyName), "VirtualDirs", frmDefVirtualDefinition.DirectoryName, frmDefVirtualDefinition.DirectoryPath)
        End If
        frmDefVirtualDefinition.Close()
    End Sub

    ''' <summary>
    ''' Uses the same dialog as Edit. The name becomes both the item key and its text, and the path
    ''' is saved under that name in the VirtualDirs section.
    ''' </summary>
    Private Sub cmdNewVirtualDir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNewVirtualDir.Click
        frmDefVirtualDefinition.Activate()
        frmDefVirtualDefinition.ShowDialog()
        If Len(frmDefVirtualDefinition.DirectoryPath) Then
            Dim itmNew As ListViewItem
            itmNew = lstvwVirtualDirs.Items.Add(frmDefVirtualDefinition.DirectoryName, frmDefVirtualDefinition.DirectoryName, "")
            itmNew.SubItems.Add(frmDefVirtualDefinition.DirectoryPath)
            ' The third column is set to "Yes" here without a folder check, whereas frmMain_Load
            ' fills it from DirExists.
            itmNew.SubItems.Add("Yes")
            ' Edit and Delete act on FocusedItem, so they stay off until lstvwVirtualDirs_Click
            ' enables them for a chosen row.
            cmdEditVirtualDir.Enabled = False
            cmdVirtualDirDelete.Enabled = False
            SaveSetting((My.Application.Info.AssemblyName), "VirtualDirs", frmDefVirtualDefinition.DirectoryName, frmDefVirtualDefinition.DirectoryPath)
        End If
        frmDefVirtualDefinition.Close()
    End Sub

    ''' <summary>
    ''' The button caption carries the server state: "&amp;Start" means stopped. Start binds the
    ''' listener to the port in txtPortNo. Stop closes every socket marked Used, then the listener.
    ''' </summary>
    Private Sub cmdStartStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStartStop.Click
        Dim intLCV As Short
        If cmdStartStop.Text = "&Start" Then
            ' The port is read only here. txtPortNo must hold text CInt accepts, and later edits
            ' to it do nothing until the next Start.
            sckServer(0).LocalPort = CInt(txtPortNo.Text)
            sckServer(0).Listen()
            cmdStartStop.Text = "&Stop"
            txtPortNo.Enabled = False
            txtDefaultDoc.Enabled = False
            If chkLogStartStop.CheckState Then
                LogEvent(cLogFileName, "Server Started")
            End If
        Else
            ' Connection entries are 1-based. Each entry's ConnectionIndex names the sckServer
            ' element it uses.
            For intLCV = 1 To mConnections.Count
                If mConnections.Item(intLCV).Used = True Then
                    sckServer(mConnections.Item(intLCV).ConnectionIndex).Close()
                End If
            Next
            sckServer(0).Close()
            cmdStartStop.Text = "&Start"
            txtPortNo.Enabled = True
            txtDefaultDoc.Enabled = True
            If chkLogStartStop.CheckState Then
                LogEvent(cLogFileName, "Server Stopped")
            End If
        End If
    End Sub

    Private Sub cmdViewLog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdViewLog.Click
        'opens the log file in notepad
        If Len(Dir(cLogFileName, FileAttribute.Normal)) Then
            ' The path is wrapped in quotes so that spaces in the application folder survive the
            ' command line.
            Shell("notepad """ & cLogFileName & """", AppWinStyle.NormalFocus)
        Else
            MsgBox("No log file exists.", MsgBoxStyle.Information, "Log File Error")
        End If
    End Sub

    Private Sub cmdVirtualDirDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdVirtualDirDelete.Click
        ' The setting is removed by the row's text before the row itself goes.
        ' lstvwVirtualDirs_Click never enables this button for Root.
        DeleteSetting(My.Application.Info.AssemblyName, "VirtualDirs", lstvwVirtualDirs.FocusedItem.Text)
        lstvwVirtualDirs.Items.RemoveAt(lstvwVirtualDirs.FocusedItem.Index)
        lstvwVirtualDirs.Refresh()
        cmdVirtualDirDelete.Enabled = False
        cmdEditVirtualDir.Enabled = False
    End Sub

    ''' <summary>
    ''' picPage is a control array with one panel per lstViewCat entry, indexed from 0 to Count - 1.
    ''' </summary>
    Private Sub HideAllPages()
        Dim intLCV As Short
        For intLCV = 0 To picPage.Count - 1
            picPage.Item(intLCV).Visible = False
        Next
    End Sub

    ''' <summary>
    ''' Restores the saved configuration, with these defaults when a key is absent: port 80,
    ''' index.html, and both log options unchecked. It then builds the folder list and the category
    ''' list.
    ''' </summary>
    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        mTotalRequests = 0
        lblBootTime.Text = CStr(Today) & " " & CStr(TimeOfDay)
        cLogFileName = My.Application.Info.DirectoryPath & "\Connections.log"
        HideAllPages()
        picPage.Item(0).Visible = True
        cmdEditVirtualDir.Enabled = False
        cmdVirtualDirDelete.Enabled = False

        txtPortNo.Text = GetSetting((My.Application.Info.AssemblyName), "Config", "Port", CStr(80))
        txtDefaultDoc.Text = GetSetting((My.Application.Info.AssemblyName), "Config", "DefaultDocs", "index.html")
        ' frmMain_FormClosed stores each CheckState as its number (0 unchecked, 1 checked), and
        ' CShort turns the saved text back into that number.
        chkLogConnectionRequest.CheckState = CShort(GetSetting((My.Application.Info.AssemblyName), "Logs", "Requests", CStr(0)))
        chkLogStartStop.CheckState = CShort(GetSetting((My.Application.Info.AssemblyName), "Logs", "Server", CStr(0)))

        'Root comes first, then the virtual folders saved by New and Edit
        Dim strRoot As String = GetSetting((My.Application.Info.AssemblyName), "VirtualDirs", "Root", My.Application.Info.DirectoryPath & "\wwwroot")
        ' Root is added first, so it is item 0. TranslatePath searches from item 1, and
        ' Items("Root") finds this row by its key.
        With lstvwVirtualDirs.Items.Add("Root", "Root", "")
            .SubItems.Add(strRoot)
            .SubItems.Add(IIf(DirExists(strRoot), "Yes", "No"))
        End With
        ' GetAllSettings returns a two-dimensional array of key and value pairs, with column 0 the
        ' name and column 1 the path, or Nothing when the section is empty.
        Dim strSaved(,) As String = GetAllSettings((My.Application.Info.AssemblyName), "VirtualDirs")
        If strSaved IsNot Nothing Then
            For intLCV As Short = 0 To UBound(strSaved, 1)
                ' A saved Root entry is already shown as the first row, so it is skipped here to
                ' avoid a second Root row.
                If strSaved(intLCV, 0) <> "Root" Then
                    With lstvwVirtualDirs.Items.Add(strSaved(intLCV, 0), strSaved(intLCV, 0), "")
                        .SubItems.Add(strSaved(intLCV, 1))
                        .SubItems.Add(IIf(DirExists(strSaved(intLCV, 1)), "Yes", "No"))
                    End With
                End If
            Next
        End If

        ' Shows the address of the listener socket.
        lblIPAddress.Text = sckServer(0).LocalIP
        ' The order of these entries must match picPage, because lstViewCat_ItemClick shows
        ' picPage(FocusedItem.Index): Setup is 0, Folders is 1 and Logs / Stats. is 2.
        lstViewCat.Items.Add("Setup", 0)
        lstViewCat.Items.Add("Folders", 1)
        lstViewCat.Items.Add("Logs / Stats.", 2)

    End Sub
    ''' <summary>
    ''' Dir with the pattern "\*" returns the first entry it finds inside the folder. The result is
    ''' True only when the folder exists and Dir finds at least one entry in it with Normal
    ''' attributes.
    ''' </summary>
    Private Function DirExists(ByVal strFileName As String) As Boolean
        'Checks for the existence of a directory
        If Len(Dir(strFileName & "\*", FileAttribute.Normal)) > 0 Then
            DirExists = True
        Else
            DirExists = False
        End If
    End Function

    ''' <summary>
    ''' Writes the same sections and keys that frmMain_Load reads. Renaming a key in one place and
    ''' not the other would lose that setting.
    ''' </summary>
    Private Sub frmMain_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        SaveSetting((My.Application.Info.AssemblyName), "Logs", "Requests", CStr(chkLogConnectionRequest.CheckState))
        SaveSetting((My.Application.Info.AssemblyName), "Logs", "Server", CStr(chkLogStartStop.CheckState))
        SaveSetting((My.Application.Info.AssemblyName), "Config", "Port", CStr(txtPortNo.Text))
        SaveSetting((My.Application.Info.AssemblyName), "Config", "DefaultDocs", CStr(txtDefaultDoc.Text))
    End Sub

    Private Sub lstViewCat_ItemClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstViewCat.Click
        HideAllPages()
        picPage.Item(lstViewCat.FocusedItem.Index).Visible = True

    End Sub

    ''' <summary>
    ''' Moves the folder's registry entry to its new name. While this event runs, FocusedItem.Text
    ''' still holds the old name, which is why it serves as the key to delete.
    ''' </summary>
    Private Sub lstvwVirtualDirs_AfterLabelEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.LabelEditEventArgs) Handles lstvwVirtualDirs.AfterLabelEdit
        Dim cancel As Boolean, Label As String
        cancel = eventArgs.CancelEdit
        Label = eventArgs.Label
        'Label is Nothing when the edit ends unchanged or cancelled: no setting changes
        If Label Is Nothing Then Exit Sub
        DeleteSetting(My.Application.Info.AssemblyName, "VirtualDirs", lstvwVirtualDirs.FocusedItem.Text)
        SaveSetting(My.Application.Info.AssemblyName, "VirtualDirs", Label, lstvwVirtualDirs.FocusedItem.SubItems(1).Text)
    End Sub

    Private Sub lstvwVirtualDirs_BeforeLabelEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.LabelEditEventArgs) Handles lstvwVirtualDirs.BeforeLabelEdit
        Dim cancel As Boolean
        cancel = eventArgs.CancelEdit
        ' Root cannot be renamed. Other rows keep whatever cancel state the event arrived with.
        If lstvwVirtualDirs.FocusedItem.Text = "Root" Then
            cancel = True
        End If
        eventArgs.CancelEdit = cancel
    End Sub

    Private Sub lstvwVirtualDirs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstvwVirtualDirs.Click
        'Mono starts a rename on a click on the selected row, and one refused there can end the program: Root starts none
        lstvwVirtualDirs.LabelEdit = lstvwVirtualDirs.FocusedItem.Text <> "Root"
        ' Item 0 is the Root row added in frmMain_Load, so both buttons stay off for it.
        If lstvwVirtualDirs.FocusedItem.Index > 0 Then
            cmdEditVirtualDir.Enabled = True
            If lstvwVirtualDirs.FocusedItem.Text <> "Root" Then
                cmdVirtualDirDelete.Enabled = True
            Else
                cmdVirtualDirDelete.Enabled = False
            End If
        Else
            cmdEditVirtualDir.Enabled = False
            cmdVirtualDirDelete.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fires when the client closes its end; this closes the matching socket on the server side.
    ''' </summary>
    Private Sub sckServer_CloseEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sckServer.CloseEvent
        Dim Index As Short = sckServer.GetIndex(eventSender)
        sckServer(Index).Close()
    End Sub

    ''' <summary>
    ''' Only the listener (index 0) accepts. It takes a free or newly loaded socket and resets it to
    ''' the closed state (CtlState 0) and to local port 0. It then accepts the request on that
    ''' socket and records the client in the entry with the same number.
    ''' </summary>
    Private Sub sckServer_ConnectionRequest(ByVal eventSender As System.Object, ByVal eventArgs As AxMSWinsockLib.DMSWinsockControlEvents_ConnectionRequestEvent) Handles sckServer.ConnectionRequest
        Dim Index As Short
        Dim Index2 As Short = sckServer.GetIndex(eventSender)

        If Index2 = 0 Then
            Index = GetFreeConnectionIndex()
            If sckServer(Index).CtlState <> 0 Then sckServer(Index).Close()
            sckServer(Index).LocalPort = 0
            sckServer(Index).Accept(eventArgs.requestID)
            ' GetFreeConnectionIndex returns an entry number that is also used as the socket
            ' index, so entry and socket share the same index here.
            mConnections.Item(Index).ConnectionIndex = Index
            mConnections.Item(Index).RemoteAddress = sckServer(Index).RemoteHostIP
            mConnections.Item(Index).Used = True
            mTotalRequests = mTotalRequests + 1
            lblTotalConnections.Text = CStr(mTotalRequests)
            ' The entry count only grows, when every existing socket is busy, so this shows how
            ' many sockets have been loaded.
            lblMaxRequests.Text = CStr(mConnections.Count)
            If chkLogConnectionRequest.CheckState Then
                LogEvent(cLogFileName, "Connection Request Accepted for " & sckServer(Index).RemoteHostIP)
            End If
        End If
    End Sub

    Private Sub sckServer_DataArrival(ByVal eventSender As System.Object, ByVal eventArgs As AxMSWinsockLib.DMSWinsockControlEvents_DataArrivalEvent) Handles sckServer.DataArrival
        Dim Index As Short = sckServer.GetIndex(eventSender)
        Dim strTemp As String
        Dim strHeader As clsHeader = New clsHeader
        strTemp = ""

        ' Each DataArrival is handled as a complete request. GetData returns whatever is pending
        ' on that socket as a string.
        sckServer(Index).GetData(strTemp)

        ' Routing works like this. An empty FilePath gets UnknownRequest.html. "/" gets Root's
        ' default document. A translated path ending in "/" gets that folder's default document.
        ' Anything else is sent as a file.
        strHeader = ProcessDataRequest(Index, strTemp)
        If Len(strHeader.FilePath) Then
            'a request for the root loads its default file
            If strHeader.FilePath <> "/" Then
                strTemp = TranslatePath(strHeader.FilePath)
                If Microsoft.VisualBasic.Right(strTemp, 1) = "/" Then
                    'No filename, use default one
                    LoadDefaultFile(Index, strTemp)
                Else
                    SendFile(Index, strTemp)
                End If
            Else
                LoadDefaultFile(Index, CStr(lstvwVirtualDirs.Items("Root").SubItems(1).Text))
            End If
        Else
            'The HTTP command isn't recognised
            SendFile(Index, My.Application.Info.DirectoryPath & "\UnknownRequest.html")
        End If
    End Sub

    ''' <summary>
    ''' Maps a URL path to a file path. Take "/pics/cat.jpg" with a row "pics" set to C:\img. InStr
    ''' finds "/" at 6, so Mid(2, 4) gives "pics". strRest is Right(13 - 4 - 1) = "/cat.jpg", and
    ''' the result is "C:\img/cat.jpg". SendFile later swaps its slashes.
    ''' </summary>
    Private Function TranslatePath(ByRef strPath As String)
        Dim strVirtualDir As String
        Dim intLCV As Short
        Dim intBasePath As Short
        Dim strBase As String
        Dim strRest As String
        If InStr(2, strPath, "/") > 0 Then
            'Virtual dir specified
            strVirtualDir = Mid(strPath, 2, InStr(2, strPath, "/") - 2)
            ' -1 means no row matched. If several rows share the name (compared
            ' case-insensitively), the last one wins.
            intBasePath = -1

            'The root commands wont work
            For intLCV = 1 To lstvwVirtualDirs.Items.Count - 1
                If UCase(strVirtualDir) = UCase(lstvwVirtualDirs.Items(intLCV).Text) Then
                    intBasePath = intLCV
                End If
            Next

            ' An unknown first segment is not removed. For example, "/css/site.css" resolves to
            ' the Root path followed by "/css/site.css".
            If intBasePath = -1 Then
                'There is no virtual dir, load root
                strBase = lstvwVirtualDirs.Items("Root").SubItems(1).Text
                strRest = strPath
            Else
                'Found the virtual dir,
                strBase = lstvwVirtualDirs.Items(intBasePath).SubItems(1).Text
                strRest = Microsoft.VisualBasic.Right(strPath, Len(strPath) - Len(strVirtualDir) - 1)
            End If
        Else
            'It's in the root directory
            strBase = lstvwVirtualDirs.Items("Root").SubItems(1).Text
            strRest = strPath
        End If

        ' A path that would land outside its base becomes the FileNotFound.html path, which
        ' SendFile then serves like any other file.
        If PathStaysInBase(strBase, strRest) Then
            TranslatePath = strBase & strRest
        Else
            TranslatePath = My.Application.Info.DirectoryPath & "\FileNotFound.html"
        End If
    End Function

    ''' <summary>
    ''' GetFullPath resolves "." and ".." segments. Both sides get a trailing separator so that a
    ''' base like C:\web does not prefix-match C:\webX. For example, base C:\web with "/../x.txt"
    ''' resolves to C:\x.txt\, which is not under C:\web\, so the result is False.
    ''' </summary>
    Private Function PathStaysInBase(ByVal strBase As String, ByVal strRest As String) As Boolean
        'Checks that the requested path resolves to a location under its base folder
        Try
            Dim strFullBase As String = System.IO.Path.GetFullPath(SwapPath(strBase & "/"))
            Dim strFull As String = System.IO.Path.GetFullPath(SwapPath(strBase & strRest & "/"))
            If Not strFullBase.EndsWith(System.IO.Path.DirectorySeparatorChar) Then strFullBase = strFullBase & System.IO.Path.DirectorySeparatorChar
            If Not strFull.EndsWith(System.IO.Path.DirectorySeparatorChar) Then strFull = strFull & System.IO.Path.DirectorySeparatorChar
            Return strFull.StartsWith(strFullBase, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            ' Any exception from building the full paths, such as a path GetFullPath rejects, is
            ' treated as outside the base.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' txtDefaultDoc holds a comma-separated list of names, and the first one found in the folder
    ''' is sent. For example, with "index.html, default.htm" and only default.htm present, entry 1
    ''' is chosen, and Trim removes the leading space. If none is found, UnknownDefaultFile.html is
    ''' sent.
    ''' </summary>
    Public Sub LoadDefaultFile(ByRef intSocketIndex As Short, ByRef strBasePath As String)
        'It loads the default file, under the default base path
        Dim listDefaultDocs As String
        Dim lstDefaultArray As String()
        Dim intDefaultFileNo As Short
        Dim intLCV As Short
        listDefaultDocs = txtDefaultDoc.Text
        lstDefaultArray = Split(listDefaultDocs, ",")
        intDefaultFileNo = -1
        For intLCV = 0 To UBound(lstDefaultArray)
            ' The intDefaultFileNo = -1 test keeps the earliest match, so later names in the list
            ' never replace it.
            If Len(Dir(strBasePath & "\" & Trim(lstDefaultArray(intLCV)), FileAttribute.Normal)) <> 0 And intDefaultFileNo = -1 Then
                intDefaultFileNo = intLCV
            End If
        Next
        If intDefaultFileNo = -1 Then
            SendFile(intSocketIndex, My.Application.Info.DirectoryPath & "\UnknownDefaultFile.html")
        Else
            SendFile(intSocketIndex, strBasePath & "\" & Trim(lstDefaultArray(intDefaultFileNo)))
        End If
    End Sub

    Function ProcessDataRequest(ByRef intIndex As Short, ByRef strData As String) As clsHeader
        Dim strTemp() As String
        Dim strTemp2() As String
        Dim intLCV As Short
        Dim Header As clsHeader = New clsHeader
        'parse out the HTTP header, up to the first \r\n\r\n
        'Only interested in getting the first line of it for the moment
        Header.Request = Microsoft.VisualBasic.Left(strData, InStr(1, strData, vbCr & vbLf) - 1)
        strTemp = Split(Microsoft.VisualBasic.Right(strData, Len(strData) - InStr(1, strData, vbCr & vbLf) - 1), vbCr & vbLf)
        For intLCV = 0 To UBound(strTemp)
            'loop through the array and look for a colon, find the name and the value
            strTemp2 = Split(strTemp(intLCV), ":")
            'One colon gives two parts to the result, anything else is ignored
            If UBound(strTemp2) = 1 Then
                ' The value drops its first character, the space after the colon. For example,
                ' "Host: localhost" gives the name "Host" and the value "localhost".
                Header.Parameters.Add(strTemp2(0), Microsoft.VisualBasic.Right(strTemp2(1), Len(strTemp2(1)) - 1), "")
            End If
        Next

        'Try to work out the name of the file requested from the Request line

        If Microsoft.VisualBasic.Left(Header.Request, 3) = "GET" Then
            ' For "GET /a/b.html?x=1 HTTP/1.1", dropping 4 characters leaves "/a/b.html?x=1
            ' HTTP/1.1", and cutting before " HTTP" leaves "/a/b.html?x=1". The query then goes to
            ' Command_Renamed as "x=1" and FilePath becomes "/a/b.html".
            Header.FilePath = Microsoft.VisualBasic.Right(Header.Request, Len(Header.Request) - 4)
            Header.FilePath = Microsoft.VisualBasic.Left(Header.FilePath, InStr(1, Header.FilePath, " HTTP") - 1)
            If (Not (InStr(1, Header.FilePath, "?") = 0)) Then
                Header.Command_Renamed = Microsoft.VisualBasic.Right(Header.FilePath, Len(Header.FilePath) - InStr(Header.FilePath, "?"))
                Header.FilePath = Microsoft.VisualBasic.Left(Header.FilePath, InStr(1, Header.FilePath, "?") - 1)
            End If
        ElseIf Microsoft.VisualBasic.Left(Header.Request, 4) = "POST" Then
            ' Drops "POST " (5 characters). Unlike GET, the query string is not split off here.
            Header.FilePath = Microsoft.VisualBasic.Right(Header.Request, Len(Header.Request) - 5)
            Header.FilePath = Microsoft.VisualBasic.Left(Header.FilePath, InStr(1, Header.FilePath, " HTTP") - 1)
        Else
            ' An empty FilePath tells sckServer_DataArrival that the method was not recognised.
            Header.FilePath = ""
        End If
        ProcessDataRequest = Header
    End Function

    ''' <summary>
    ''' Fires once the data has been sent. Closing the socket and clearing Used lets
    ''' GetFreeConnectionIndex hand that socket to the next client.
    ''' </summary>
    Private Sub sckServer_SendComplete(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sckServer.SendComplete
        Dim Index As Short = sckServer.GetIndex(eventSender)
        sckServer(Index).Close()
        mConnections.Item(GetConnection(Index)).Used = False
    End Sub

    ''' <summary>
    ''' Sends the file's raw bytes on the given socket. A missing file is replaced by
    ''' FileNotFound.html. If that page is missing too, a short inline HTML message is sent. The
    ''' recursion stops because the second call's name equals the fallback path exactly.
    ''' </summary>
    Public Sub SendFile(ByRef intSocketIndex As Short, ByRef strFileName As String)
        Dim intFileNo As Short
        Dim varHTML As Object
        If Len(Dir(SwapPath(strFileName), FileAttribute.Normal)) Then
            intFileNo = FreeFile()
            FileOpen(intFileNo, SwapPath(strFileName), OpenMode.Binary, OpenAccess.Read)
            'the file's bytes as they are: a String would pass them through this system's text encoding
            Dim bytHTML(CInt(LOF(intFileNo)) - 1) As Byte
            FileGet(intFileNo, bytHTML)
            varHTML = bytHTML
            System.Windows.Forms.Application.DoEvents()
            FileClose(intFileNo)
            sckServer(intSocketIndex).SendData(varHTML)
        Else
            If strFileName <> My.Application.Info.DirectoryPath & "\FileNotFound.html" Then
                SendFile(intSocketIndex, My.Application.Info.DirectoryPath & "\FileNotFound.html")
            Else
                sckServer(intSocketIndex).SendData("<html><body>Unable to find the file not found file.</body></html>")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Replaces each "/" with "\" one character at a time. For example, "C:\web/a/b.html" becomes
    ''' "C:\web\a\b.html". SendFile and PathStaysInBase call it before touching the file system.
    ''' </summary>
    Public Function SwapPath(ByRef strText As String) As String
        Dim intLCV As Short
        Dim strOutput As String

        strOutput = ""
        For intLCV = 1 To Len(strText)
            If Mid(strText, intLCV, 1) = "/" Then
                strOutput = strOutput & "\"
            Else
                strOutput = strOutput & Mid(strText, intLCV, 1)
            End If
        Next
        SwapPath = strOutput
    End Function

    ''' <summary>
    ''' Appends one line made of the long date, the long time, " - " and the message. The file is
    ''' opened and closed on every call, so it is not held open between events.
    ''' </summary>
    Private Sub LogEvent(ByRef strLogFileName As String, ByRef strMessage As String)
        'Logs a simple event to the log file
        Dim intFileno As Short
        intFileno = FreeFile()
        FileOpen(intFileno, strLogFileName, OpenMode.Append, OpenAccess.Default)
        PrintLine(intFileno, VB6.Format(Today, "Long Date") & " " & VB6.Format(TimeOfDay, "Long Time") & " - " & strMessage)
        FileClose(intFileno)
    End Sub

    ''' <summary>
    ''' Returns the lowest-numbered entry whose Used is False; the GetFreeConnectionIndex = 0 test
    ''' stops later entries from replacing it. If every entry is in use, it adds an entry and loads
    ''' a socket with the same number. For example, with 2 busy entries it adds entry 3, loads
    ''' sckServer(3) and returns 3.
    ''' </summary>
    Function GetFreeConnectionIndex() As Short
        'Finds a free connection index number
        Dim intLCV As Short
        GetFreeConnectionIndex = 0
        For intLCV = 1 To mConnections.Count
            If GetFreeConnectionIndex = 0 And mConnections.Item(intLCV).Used = False Then
                GetFreeConnectionIndex = intLCV
            End If
        Next
        If GetFreeConnectionIndex = 0 Then
            mConnections.Add(False, "", 0, "")
            GetFreeConnectionIndex = mConnections.Count
            sckServer.Load(mConnections.Count)
        End If
    End Function

    ''' <summary>
    ''' Returns the entry whose ConnectionIndex equals the socket index, taking the last one if
    ''' several match. sckServer_ConnectionRequest sets ConnectionIndex to the entry's own number,
    ''' so the two are normally equal.
    ''' </summary>
    Function GetConnection(ByRef intConnectionIndex As Short) As Short
        'Finds the connection that uses a certain socket index
        Dim intLCV As Short
        For intLCV = 1 To mConnections.Count
            If mConnections.Item(intLCV).ConnectionIndex = intConnectionIndex Then
                GetConnection = intLCV
            End If
        Next
    End Function
End Class
