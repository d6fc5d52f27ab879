' Stand-in for the VB6 compatibility library's DriveListBox and DirListBox: a drive list and a
' folder list over the machine's own file system.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>Lists the file system roots; Drive is the selected one.</summary>
    Public Class DriveListBox
        Inherits ComboBox

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            Items.AddRange(Directory.GetLogicalDrives())
            If Items.Count > 0 Then SelectedIndex = 0
        End Sub

        ''' <summary>Set with a full path, it selects that path's root.</summary>
        Public Property Drive() As String
            Get
                Return CStr(SelectedItem)
            End Get
            Set(ByVal value As String)
                Dim root As String = System.IO.Path.GetPathRoot(value)
                If Not Items.Contains(root) Then Items.Add(root)
                SelectedItem = root
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Lists the folder Path, its parent as "..", and its subfolders by name; a double click opens one.
    ''' Change is raised whenever Path changes.
    ''' </summary>
    Public Class DirListBox
        Inherits ListBox

        Private current As String = Directory.GetCurrentDirectory()
        Public Event Change As EventHandler

        Public Sub New()
            Refresh()
        End Sub

        Public Property Path() As String
            Get
                Return current
            End Get
            Set(ByVal value As String)
                value = System.IO.Path.GetFullPath(value)
                If Not Directory.Exists(value) Then Throw New DirectoryNotFoundException(value)
                If value = current Then Return
                current = value
                Refresh()
                RaiseEvent Change(Me, EventArgs.Empty)
            End Set
        End Property

        Public Overrides Sub Refresh()
            Items.Clear()
            If Directory.GetParent(current) IsNot Nothing Then Items.Add("..")
            Dim names() As String = Directory.GetDirectories(current).Select(Function(d) System.IO.Path.GetFileName(d)).ToArray()
            Array.Sort(names, StringComparer.OrdinalIgnoreCase)
            Items.AddRange(names)
            MyBase.Refresh()
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            If SelectedItem Is Nothing Then Return
            If CStr(SelectedItem) = ".." Then
                Path = Directory.GetParent(current).FullName
            Else
                Path = System.IO.Path.Combine(current, CStr(SelectedItem))
            End If
        End Sub
    End Class

End Namespace
