' A dialog that collects a virtual directory name and a folder path to map it to. The drive list,
' folder list and path text box are kept in step: choosing a drive or folder copies its path into
' the text box, and DirectoryPath reads that box. OK closes the dialog only when both the name and
' the path are non-empty. Cancel clears the path, which lets a caller tell the two outcomes apart.
Option Strict Off
Option Explicit On

Friend Class frmDefVirtualDefinition
    Inherits System.Windows.Forms.Form
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		
		txtVirtualDirPath.Text = "" ' clear values to indicate cancel button has been clicked instead of OK
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel ' ends ShowDialog; Hide leaves the owner disabled under Mono
		
	End Sub
	
	Private Sub cmdNewDirectory_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNewDirectory.Click
		
		Dim sDirectoryName As String
		sDirectoryName = InputBox("New Folder Name:", "Create new folder", "New Folder")
		' InputBox returns an empty string when cancelled or left blank, so Len is zero and no
		' folder is made.
		If Len(sDirectoryName) Then
			' The handler is armed only after input is accepted, and Exit Sub keeps the message
			' box from running when creation succeeds.
			On Error GoTo ErrHandler
			sDirectoryName = dirVirtual.Path & "\" & sDirectoryName
			MkDir(sDirectoryName)
			' Refresh runs before Path is set so the list shows the new folder before moving into
			' it.
			dirVirtual.Refresh()
			dirVirtual.Path = sDirectoryName
		End If
		Exit Sub
ErrHandler:
		MsgBox("Failed to create the folder. Windows reports this error as: " & vbCrLf & Err.Description & " - (" & Err.Number & ")", MsgBoxStyle.Exclamation, "Failed to create directory")
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		
		
		' The name is checked before the path, and either missing value returns without setting
		' DialogResult, so the dialog stays open.
		If Len(txtVirtualDir.Text) = 0 Then
			MsgBox("Please enter a name for the new virtual directory", MsgBoxStyle.Exclamation, "Missing a parameter")
			Exit Sub
		End If
		If Len(txtVirtualDirPath.Text) = 0 Then
			MsgBox("Please select a path to map to", MsgBoxStyle.Exclamation, "Missing a parameter")
			Exit Sub
		End If
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub
	
	Private Sub dirVirtual_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dirVirtual.Change
		txtVirtualDirPath.Text = dirVirtual.Path
	End Sub
	
	Private Sub drvVirtual_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles drvVirtual.SelectedIndexChanged
		dirVirtual.Path = drvVirtual.Drive
		txtVirtualDirPath.Text = dirVirtual.Path
	End Sub
	
	
	Public Property DirectoryName() As String
		Get
			DirectoryName = txtVirtualDir.Text
		End Get
		Set(ByVal Value As String)
			txtVirtualDir.Text = Value
		End Set
	End Property
	
	Public Property DirectoryPath() As String
		Get
			DirectoryPath = txtVirtualDirPath.Text
		End Get
		Set(ByVal Value As String)
			' The drive is set before the folder list, and the text box is written directly as
			' well.
			drvVirtual.Drive = Value
			dirVirtual.Path = Value
			txtVirtualDirPath.Text = Value
		End Set
	End Property
	
	Public WriteOnly Property PrimaryPath() As Boolean
		Set(ByVal Value As Boolean)
			' Only True locks the name box; False changes nothing, and no code here enables it
			' again.
			If Value = True Then
				txtVirtualDir.Enabled = False
			End If
		End Set
	End Property
	
	Private Sub frmDefVirtualDefinition_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' The path box starts with the folder list's starting folder, so OK can succeed without
		' the user picking a folder.
		txtVirtualDirPath.Text = dirVirtual.Path
	End Sub
End Class
