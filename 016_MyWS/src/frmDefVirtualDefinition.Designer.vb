<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDefVirtualDefinition
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdNewDirectory As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents drvVirtual As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Public WithEvents dirVirtual As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
	Public WithEvents txtVirtualDirPath As System.Windows.Forms.TextBox
	Public WithEvents txtVirtualDir As System.Windows.Forms.TextBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDefVirtualDefinition))
    Me.components = New System.ComponentModel.Container
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
    Me.cmdNewDirectory = New System.Windows.Forms.Button
    Me.cmdCancel = New System.Windows.Forms.Button
    Me.cmdOK = New System.Windows.Forms.Button
    Me.drvVirtual = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
    Me.dirVirtual = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
    Me.txtVirtualDirPath = New System.Windows.Forms.TextBox
    Me.txtVirtualDir = New System.Windows.Forms.TextBox
    Me.Label3 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.Label1 = New System.Windows.Forms.Label
    Me.SuspendLayout()
    '
    'ToolTip1
    '
    Me.ToolTip1.Active = True
    '
    'cmdNewDirectory
    '
    Me.cmdNewDirectory.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.cmdNewDirectory.Text = "&New Folder"
    Me.cmdNewDirectory.Size = New System.Drawing.Size(73, 25)
    Me.cmdNewDirectory.Location = New System.Drawing.Point(72, 272)
    Me.cmdNewDirectory.TabIndex = 9
    Me.cmdNewDirectory.BackColor = System.Drawing.SystemColors.Control
    Me.cmdNewDirectory.CausesValidation = True
    Me.cmdNewDirectory.Enabled = True
    Me.cmdNewDirectory.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdNewDirectory.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdNewDirectory.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdNewDirectory.TabStop = True
    Me.cmdNewDirectory.Name = "cmdNewDirectory"
    '
    'cmdCancel
    '
    Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.cmdCancel.Text = "&Cancel"
    Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
    Me.cmdCancel.Location = New System.Drawing.Point(152, 272)
    Me.cmdCancel.TabIndex = 8
    Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
    Me.cmdCancel.CausesValidation = True
    Me.cmdCancel.Enabled = True
    Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdCancel.TabStop = True
    Me.cmdCancel.Name = "cmdCancel"
    '
    'cmdOK
    '
    Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.cmdOK.Text = "&OK"
    Me.AcceptButton = Me.cmdOK
    Me.cmdOK.Size = New System.Drawing.Size(73, 25)
    Me.cmdOK.Location = New System.Drawing.Point(232, 272)
    Me.cmdOK.TabIndex = 7
    Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
    Me.cmdOK.CausesValidation = True
    Me.cmdOK.Enabled = True
    Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdOK.TabStop = True
    Me.cmdOK.Name = "cmdOK"
    '
    'drvVirtual
    '
    Me.drvVirtual.Size = New System.Drawing.Size(257, 21)
    Me.drvVirtual.Location = New System.Drawing.Point(48, 240)
    Me.drvVirtual.TabIndex = 6
    Me.drvVirtual.BackColor = System.Drawing.SystemColors.Window
    Me.drvVirtual.CausesValidation = True
    Me.drvVirtual.Enabled = True
    Me.drvVirtual.ForeColor = System.Drawing.SystemColors.WindowText
    Me.drvVirtual.Cursor = System.Windows.Forms.Cursors.Default
    Me.drvVirtual.TabStop = True
    Me.drvVirtual.Visible = True
    Me.drvVirtual.Name = "drvVirtual"
    '
    'dirVirtual
    '
    Me.dirVirtual.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.dirVirtual.Size = New System.Drawing.Size(257, 141)
    Me.dirVirtual.Location = New System.Drawing.Point(48, 96)
    Me.dirVirtual.TabIndex = 5
    Me.dirVirtual.BackColor = System.Drawing.SystemColors.Window
    Me.dirVirtual.CausesValidation = True
    Me.dirVirtual.Enabled = True
    Me.dirVirtual.ForeColor = System.Drawing.SystemColors.WindowText
    Me.dirVirtual.Cursor = System.Windows.Forms.Cursors.Default
    Me.dirVirtual.TabStop = True
    Me.dirVirtual.Visible = True
    Me.dirVirtual.Name = "dirVirtual"
    '
    'txtVirtualDirPath
    '
    Me.txtVirtualDirPath.AutoSize = False
    Me.txtVirtualDirPath.Size = New System.Drawing.Size(257, 19)
    Me.txtVirtualDirPath.Location = New System.Drawing.Point(48, 72)
    Me.txtVirtualDirPath.ReadOnly = True
    Me.txtVirtualDirPath.TabIndex = 4
    Me.txtVirtualDirPath.AcceptsReturn = True
    Me.txtVirtualDirPath.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtVirtualDirPath.BackColor = System.Drawing.SystemColors.Window
    Me.txtVirtualDirPath.CausesValidation = True
    Me.txtVirtualDirPath.Enabled = True
    Me.txtVirtualDirPath.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVirtualDirPath.HideSelection = True
    Me.txtVirtualDirPath.MaxLength = 0
    Me.txtVirtualDirPath.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVirtualDirPath.MultiLine = False
    Me.txtVirtualDirPath.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVirtualDirPath.ScrollBars = System.Windows.Forms.ScrollBars.None
    Me.txtVirtualDirPath.TabStop = True
    Me.txtVirtualDirPath.Visible = True
    Me.txtVirtualDirPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtVirtualDirPath.Name = "txtVirtualDirPath"
    '
    'txtVirtualDir
    '
    Me.txtVirtualDir.AutoSize = False
    Me.txtVirtualDir.Size = New System.Drawing.Size(257, 19)
    Me.txtVirtualDir.Location = New System.Drawing.Point(48, 48)
    Me.txtVirtualDir.TabIndex = 2
    Me.txtVirtualDir.AcceptsReturn = True
    Me.txtVirtualDir.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtVirtualDir.BackColor = System.Drawing.SystemColors.Window
    Me.txtVirtualDir.CausesValidation = True
    Me.txtVirtualDir.Enabled = True
    Me.txtVirtualDir.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtVirtualDir.HideSelection = True
    Me.txtVirtualDir.ReadOnly = False
    Me.txtVirtualDir.MaxLength = 0
    Me.txtVirtualDir.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtVirtualDir.MultiLine = False
    Me.txtVirtualDir.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtVirtualDir.ScrollBars = System.Windows.Forms.ScrollBars.None
    Me.txtVirtualDir.TabStop = True
    Me.txtVirtualDir.Visible = True
    Me.txtVirtualDir.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtVirtualDir.Name = "txtVirtualDir"
    '
    'Label3
    '
    Me.Label3.Text = "&Path:"
    Me.Label3.Size = New System.Drawing.Size(33, 17)
    Me.Label3.Location = New System.Drawing.Point(8, 72)
    Me.Label3.TabIndex = 3
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopLeft
    Me.Label3.BackColor = System.Drawing.Color.Transparent
    Me.Label3.Enabled = True
    Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label3.UseMnemonic = True
    Me.Label3.Visible = True
    Me.Label3.AutoSize = False
    Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.Label3.Name = "Label3"
    '
    'Label2
    '
    Me.Label2.Text = "&Name:"
    Me.Label2.Size = New System.Drawing.Size(81, 17)
    Me.Label2.Location = New System.Drawing.Point(8, 48)
    Me.Label2.TabIndex = 1
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
    Me.Label2.BackColor = System.Drawing.Color.Transparent
    Me.Label2.Enabled = True
    Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label2.UseMnemonic = True
    Me.Label2.Visible = True
    Me.Label2.AutoSize = False
    Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.Label2.Name = "Label2"
    '
    'Label1
    '
    Me.Label1.Text = "A virtual directory provides a lookup entry for the web server to allow real di" & _
        "rectories to be hidden from the host."
    Me.Label1.Size = New System.Drawing.Size(297, 33)
    Me.Label1.Location = New System.Drawing.Point(8, 8)
    Me.Label1.TabIndex = 0
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Enabled = True
    Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label1.UseMnemonic = True
    Me.Label1.Visible = True
    Me.Label1.AutoSize = False
    Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.Label1.Name = "Label1"
    '
    'frmDefVirtualDefinition
    '
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(207, Byte), Integer))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Text = "Virtual Directory"
    Me.ClientSize = New System.Drawing.Size(313, 311)
    Me.Location = New System.Drawing.Point(3, 29)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Icon = CType(resources.GetObject("frmDefVirtualDefinition.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ControlBox = True
    Me.Enabled = True
    Me.KeyPreview = False
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.HelpButton = False
    Me.WindowState = System.Windows.Forms.FormWindowState.Normal
    Me.Name = "frmDefVirtualDefinition"
    Me.Controls.Add(cmdNewDirectory)
    Me.Controls.Add(cmdCancel)
    Me.Controls.Add(cmdOK)
    Me.Controls.Add(drvVirtual)
    Me.Controls.Add(dirVirtual)
    Me.Controls.Add(txtVirtualDirPath)
    Me.Controls.Add(txtVirtualDir)
    Me.Controls.Add(Label3)
    Me.Controls.Add(Label2)
    Me.Controls.Add(Label1)
    Me.ResumeLayout(False)
    Me.PerformLayout()
  End Sub
#End Region 
End Class
