' Searches the path in comboPath for thumbnail cache files, lists them in a grid with a delete
' tick box, and deletes the ticked ones. OnButtonStart passes the path, a "*.db" pattern and the
' checkInclude state to FileSystemEnumerator, then keeps only names containing thumbs.db,
' thumbcache_ or ehthumbs. OnButtonStart and OnButtonStop share m_bCancel: Stop sets it, and the
' search loop reads it after pumping messages. OnButtonClean works only on rows that a search has
' filled, then empties the grid. At load, a Win32 call adds an About entry to the window's System
' menu, and WndProc catches its command.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' DllImports required to add menu entries
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetSystemMenu")> Private Shared Function GetSystemMenu(ByVal hWnd As IntPtr, _
        ByVal bRevert As Boolean) As IntPtr
    End Function
    <DllImport("user32.dll", EntryPoint:="InsertMenu")> Private Shared Function InsertMenu(ByVal hMenu As IntPtr, _
        ByVal wPosition As Int32, ByVal wFlags As Int32, ByVal wIDNewItem As Int32, _
        ByVal lpNewItem As String) As Boolean
    End Function
    Public Const WM_SYSCOMMAND As Int32 = &H112
    Public Const MF_SEPARATOR As Int32 = &H800
    Public Const MF_BYPOSITION As Int32 = &H400
    Public Const MF_STRING As Int32 = &H0
    ''' <summary>
    ''' Command id given to the inserted About item; WndProc receives it back in WParam of
    ''' WM_SYSCOMMAND.
    ''' </summary>
    Public Const IDM_ABOUT As Int32 = 1001

    Sub New()
        ' The Me.InitializeComponent call is required for Windows Forms designer support.
        Me.InitializeComponent()
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim sDrive As String
        Dim hSysMenu As IntPtr

        'Set default path
        sDrive = Environment.GetFolderPath(Environment.SpecialFolder.System)
        ' Mono has no system folder (""); the file system's root stands for the system drive.
        If sDrive = "" Then sDrive = IO.Path.DirectorySeparatorChar
        ' Keeps only the root, so "C:\Windows\System32" becomes "C:\" and the Mono fallback "/"
        ' stays "/".
        sDrive = IO.Path.GetPathRoot(sDrive)
        Me.comboPath.Items.Add(sDrive)
        ' Selecting the root makes it the starting comboPath.Text, which OnButtonStart searches.
        Me.comboPath.SelectedIndex = 0

        'Add entries to the window's System menu
        hSysMenu = GetSystemMenu(Me.Handle, False)
        ' MF_BYPOSITION makes 7 and 8 menu positions rather than command ids, so the separator
        ' goes in first and About goes directly after it.
        InsertMenu(hSysMenu, 7, MF_SEPARATOR Or MF_BYPOSITION, 0, _
        String.Empty)
        InsertMenu(hSysMenu, 8, MF_BYPOSITION, IDM_ABOUT, _
        "About Thumbs Cleaner")

    End Sub


    ''' <summary>
    ''' WndProc for MainWindow
    ''' </summary>
    ''' <param name="m"></param>
    Protected Overrides Sub WndProc(ByRef m As Message)

        ' Only WM_SYSCOMMAND carrying IDM_ABOUT is handled here; every other message and system
        ' command, such as move or close, goes to MyBase.WndProc.
        Select Case m.Msg
            Case WM_SYSCOMMAND
                Dim ptrBefore As IntPtr = m.WParam
                Dim iResult As Int32 = ptrBefore.ToInt32()
                Select Case iResult
                    Case IDM_ABOUT
                        'Show About Form from System Menu
                        Dim frmAbout As AboutForm = New AboutForm
                        frmAbout.ShowDialog()
                        ' Returning here keeps the custom command id away from the default
                        ' handler.
                        Exit Sub

                End Select
        End Select
        MyBase.WndProc(m)

    End Sub

    ''' <summary>
    ''' Add selected path to list of visited path for future selection
    ''' </summary>
    Private Sub OnPathDropDown(ByVal sender As Object, ByVal e As EventArgs)
        Dim sOneItem As String
        ' The comparison is exact and case-sensitive, so "C:\" and "c:\" both end up in the list,
        ' but re-opening the drop-down never adds the same text twice.
        For Each sOneItem In comboPath.Items
            If sOneItem = comboPath.Text Then
                Exit Sub
            End If
        Next
        comboPath.Items.Add(comboPath.Text)
    End Sub

    ''' <summary>
    ''' Browse for directories
    ''' </summary>
    Private Sub OnButtonBrowse(ByVal sender As Object, ByVal e As EventArgs)
        Dim dlg As New FolderBrowserDialog

        dlg.ShowNewFolderButton = False
        dlg.Description = "Browser for Folders"
        If (DialogResult.OK = dlg.ShowDialog()) Then
            Me.comboPath.Text = dlg.SelectedPath
            ' This adds the path without a duplicate check, so browsing to the same folder twice
            ' lists it twice.
            Me.comboPath.Items.Add(dlg.SelectedPath)
        End If
    End Sub

    ''' <summary>
    ''' Start Searching for Thumbs.db
    ''' </summary>
    Private Sub OnButtonStart(ByVal sender As Object, ByVal e As EventArgs)

        Dim iFileIndex As Integer
        Dim sFileName As String

        ' Start and Clean are disabled because DoEvents in the loop would otherwise let them run
        ' in the middle of a search; Stop becomes the only way out early.
        Me.buttonStart.Enabled = False
        Me.buttonClean.Enabled = False
        Me.buttonStop.Enabled = True
        ' The flag is reset so that a Stop from an earlier run does not end this search after its
        ' first file.
        m_bCancel = False

        Try
            ' Using disposes the enumerator both when Stop exits the loop early and when an
            ' exception is thrown.
            Using searchEngine As New FileSystemEnumerator(Me.comboPath.Text, "*.db", _
                Me.checkInclude.Checked)
                ' Load and display files
                Me.dataGridViewFiles.Rows.Clear()
                iFileIndex = 0
                sFileName = ""
                For Each fi As System.IO.FileInfo In searchEngine.Matches()
                    ' The name is lowercased so "Thumbs.db" matches, and IndexOf tests for a
                    ' substring, so "ehthumbs_vista.db" matches the third test.
                    sFileName = fi.Name.ToLower()
                    'Select only required file names
                    If (sFileName.IndexOf("thumbs.db") <> -1) OrElse _
                        (sFileName.IndexOf("thumbcache_") <> -1) OrElse _
                        (sFileName.IndexOf("ehthumbs") <> -1) Then
                        'Add new row
                        Me.dataGridViewFiles.Rows.Add()
                        'Set object to new row
                        Dim myRow As DataGridViewRow = Me.dataGridViewFiles.Rows(iFileIndex)

                        'Set up cells
                        myRow.Cells(0).Value = (iFileIndex + 1).ToString()       'File index
                        ' True ticks the Del box (Mono draws only a Boolean as ticked);
                        ' OnButtonClean deletes ticked rows.
                        myRow.Cells(1).Value = True                              'flag for delete
                        ' The size is left-aligned in 14 characters with group separators, so
                        ' 1234567 shows as "1,234,567" plus padding (the separator depends on
                        ' culture).
                        myRow.Cells(2).Value = _
                            String.Format("{0,-14:#,##0}", fi.Length)            'FileSize
                        ' The last write time is shown as a short date, right-aligned in 12
                        ' characters.
                        myRow.Cells(3).Value = _
                        String.Format("{0,12:d}", fi.LastWriteTime)              'File date
                        myRow.Cells(4).Value = fi.FullName                       'File Path

                        iFileIndex = iFileIndex + 1
                    End If
                    ' DoEvents runs after every file, matching or not, so a Stop click can set
                    ' m_bCancel; the search ends after the current file.
                    System.Windows.Forms.Application.DoEvents()
                    If m_bCancel Then
                        Exit For
                    End If
                Next
            End Using
        Catch ex As Exception
            ' Any exception, such as one for a path that does not exist, ends the search, but rows
            ' already added stay and can still be cleaned.
            System.Windows.Forms.MessageBox.Show(String.Format("Exception {0}: {1}", ex.GetType().Name, ex.Message), "FindFiles", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

        Me.buttonStart.Enabled = True
        Me.buttonStop.Enabled = False

        If (Me.dataGridViewFiles.Rows.Count > 0) Then
            Me.buttonClean.Enabled = True
            Me.linkCheck.Visible = True
            Me.linkUncheck.Visible = True
        Else
            Me.buttonClean.Enabled = False
            Me.linkCheck.Visible = False
            Me.linkUncheck.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Written by OnButtonStop and read inside the OnButtonStart loop, both on the UI thread.
    ''' </summary>
    Private m_bCancel As Boolean = False

    ''' <summary>
    ''' Stop searching
    ''' </summary>
    Private Sub OnButtonStop(ByVal sender As Object, ByVal e As EventArgs)
        Me.m_bCancel = True
        Me.buttonStop.Enabled = False
    End Sub

    ''' <summary>
    ''' Remove files
    ''' </summary>
    Private Sub OnButtonClean(ByVal sender As Object, ByVal e As EventArgs)
        Dim i As Integer
        ' Deleting a file does not remove its row, so the count taken once stays valid for the
        ' whole loop.
        Dim iCount As Integer = Me.dataGridViewFiles.Rows.Count
        Dim sFilePath As String = ""
        Dim dgvRow As DataGridViewRow

        For i = 0 To iCount - 1
            dgvRow = Me.dataGridViewFiles.Rows(i)
            If Not dgvRow Is Nothing Then
                ' CBool turns Nothing into False, so only cells set to True, by a search, OnCheck
                ' or the user, cause a delete.
                If CBool(dgvRow.Cells(1).Value) Then
                    sFilePath = dgvRow.Cells(4).Value.ToString()
                    ' Files already gone since the search are skipped; IO and access errors are
                    ' swallowed so one locked file does not stop the rest, while other exceptions
                    ' still propagate.
                    If IO.File.Exists(sFilePath) Then
                        Try
                            IO.File.Delete(sFilePath)
                        Catch ex As IO.IOException
                        Catch ex As System.UnauthorizedAccessException
                        End Try
                    End If
                End If
            End If
        Next

        ' The grid is cleared even if some deletes failed, so those files reappear only after a
        ' new search.
        Me.dataGridViewFiles.Rows.Clear()
        Me.buttonClean.Enabled = False
        Me.linkCheck.Visible = False
        Me.linkUncheck.Visible = False
    End Sub
    Private Sub OnClose(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Uncheck dataGrid rows
    ''' </summary>
    Private Sub OnUncheck(ByVal sender As Object, ByVal e As EventArgs)
        Dim i As Integer
        Dim iCount As Integer = Me.dataGridViewFiles.Rows.Count
        Dim dgvRow As DataGridViewRow

        For i = 0 To iCount - 1
            dgvRow = Me.dataGridViewFiles.Rows(i)
            If Not dgvRow Is Nothing Then
                ' Cleared rows are skipped by Clean.
                dgvRow.Cells(1).Value = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Check dataGrid rows
    ''' </summary>
    Private Sub OnCheck(ByVal sender As Object, ByVal e As EventArgs)
        Dim i As Integer
        Dim iCount As Integer = Me.dataGridViewFiles.Rows.Count
        Dim dgvRow As DataGridViewRow

        For i = 0 To iCount - 1
            dgvRow = Me.dataGridViewFiles.Rows(i)
            If Not dgvRow Is Nothing Then
                ' After this, the next Clean deletes every listed file.
                dgvRow.Cells(1).Value = True
            End If
        Next
    End Sub
End Class
