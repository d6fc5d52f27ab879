<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblTotalConnections As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents lblBootTime As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents lblMaxRequests As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents cmdViewLog As System.Windows.Forms.Button
    Public WithEvents cmdClearLog As System.Windows.Forms.Button
    Public WithEvents chkLogConnectionRequest As System.Windows.Forms.CheckBox
    Public WithEvents chkLogStartStop As System.Windows.Forms.CheckBox
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents _picPage_2 As System.Windows.Forms.Panel
    Public WithEvents cmdNewVirtualDir As System.Windows.Forms.Button
    Public WithEvents cmdEditVirtualDir As System.Windows.Forms.Button
    Public WithEvents cmdVirtualDirDelete As System.Windows.Forms.Button
    Public WithEvents _lstvwVirtualDirs_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _lstvwVirtualDirs_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents _lstvwVirtualDirs_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
    Public WithEvents lstvwVirtualDirs As System.Windows.Forms.ListView
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents _picPage_1 As System.Windows.Forms.Panel
    Public WithEvents txtDefaultDoc As System.Windows.Forms.TextBox
    Public WithEvents txtPortNo As System.Windows.Forms.TextBox
    Public WithEvents cmdStartStop As System.Windows.Forms.Button
    Public WithEvents _sckServer_0 As AxMSWinsockLib.AxWinsock
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents lblIPAddress As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _picPage_0 As System.Windows.Forms.Panel
    Public WithEvents ilsCategory As System.Windows.Forms.ImageList
    Public WithEvents lstViewCat As System.Windows.Forms.ListView
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents picPage As Microsoft.VisualBasic.Compatibility.VB6.PanelArray
    Public WithEvents sckServer As AxWinsockArray
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me._picPage_2 = New System.Windows.Forms.Panel
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblTotalConnections = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblBootTime = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblMaxRequests = New System.Windows.Forms.Label
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.cmdViewLog = New System.Windows.Forms.Button
        Me.cmdClearLog = New System.Windows.Forms.Button
        Me.chkLogConnectionRequest = New System.Windows.Forms.CheckBox
        Me.chkLogStartStop = New System.Windows.Forms.CheckBox
        Me._picPage_1 = New System.Windows.Forms.Panel
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.cmdNewVirtualDir = New System.Windows.Forms.Button
        Me.cmdEditVirtualDir = New System.Windows.Forms.Button
        Me.cmdVirtualDirDelete = New System.Windows.Forms.Button
        Me.lstvwVirtualDirs = New System.Windows.Forms.ListView
        Me._lstvwVirtualDirs_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
        Me._lstvwVirtualDirs_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
        Me._lstvwVirtualDirs_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader
        Me._picPage_0 = New System.Windows.Forms.Panel
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.txtDefaultDoc = New System.Windows.Forms.TextBox
        Me.txtPortNo = New System.Windows.Forms.TextBox
        Me.cmdStartStop = New System.Windows.Forms.Button
        Me._sckServer_0 = New AxMSWinsockLib.AxWinsock
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblIPAddress = New System.Windows.Forms.Label
        Me.ilsCategory = New System.Windows.Forms.ImageList
        Me.lstViewCat = New System.Windows.Forms.ListView
        Me.Label7 = New System.Windows.Forms.Label
        Me.picPage = New Microsoft.VisualBasic.Compatibility.VB6.PanelArray(Me.components)
        Me.sckServer = New AxWinsockArray(Me.components)
        Me._picPage_2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me._picPage_1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.lstvwVirtualDirs.SuspendLayout()
        Me._picPage_0.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        Me.ToolTip1.Active = True
        CType(Me._sckServer_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sckServer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "My Web Server"
        Me.ClientSize = New System.Drawing.Size(366, 248)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("frmMain.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmMain"
        Me._picPage_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(207, Byte), Integer))
        Me._picPage_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._picPage_2.Size = New System.Drawing.Size(257, 217)
        Me._picPage_2.Location = New System.Drawing.Point(96, 8)
        Me._picPage_2.TabIndex = 16
        Me._picPage_2.Dock = System.Windows.Forms.DockStyle.None
        Me._picPage_2.CausesValidation = True
        Me._picPage_2.Enabled = True
        Me._picPage_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._picPage_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._picPage_2.TabStop = True
        Me._picPage_2.Visible = True
        Me._picPage_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._picPage_2.Name = "_picPage_2"
        Me.Frame3.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.Frame3.Text = "Statistics"
        Me.Frame3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame3.Size = New System.Drawing.Size(249, 81)
        Me.Frame3.Location = New System.Drawing.Point(0, 8)
        Me.Frame3.TabIndex = 22
        Me.Frame3.Enabled = True
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Visible = True
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.Name = "Frame3"
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Text = "Total Requests:"
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Size = New System.Drawing.Size(97, 17)
        Me.Label2.Location = New System.Drawing.Point(16, 24)
        Me.Label2.TabIndex = 28
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label2.Enabled = True
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.UseMnemonic = True
        Me.Label2.Visible = True
        Me.Label2.AutoSize = False
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label2.Name = "Label2"
        Me.lblTotalConnections.Text = "0"
        Me.lblTotalConnections.Size = New System.Drawing.Size(145, 17)
        Me.lblTotalConnections.Location = New System.Drawing.Point(96, 24)
        Me.lblTotalConnections.TabIndex = 27
        Me.lblTotalConnections.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblTotalConnections.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalConnections.Enabled = True
        Me.lblTotalConnections.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotalConnections.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotalConnections.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotalConnections.UseMnemonic = True
        Me.lblTotalConnections.Visible = True
        Me.lblTotalConnections.AutoSize = False
        Me.lblTotalConnections.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblTotalConnections.Name = "lblTotalConnections"
        Me.Label4.Text = "Boot Time:"
        Me.Label4.Size = New System.Drawing.Size(81, 17)
        Me.Label4.Location = New System.Drawing.Point(16, 40)
        Me.Label4.TabIndex = 26
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Enabled = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.UseMnemonic = True
        Me.Label4.Visible = True
        Me.Label4.AutoSize = False
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label4.Name = "Label4"
        Me.lblBootTime.Text = "0"
        Me.lblBootTime.Size = New System.Drawing.Size(153, 17)
        Me.lblBootTime.Location = New System.Drawing.Point(96, 40)
        Me.lblBootTime.TabIndex = 25
        Me.lblBootTime.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblBootTime.BackColor = System.Drawing.Color.Transparent
        Me.lblBootTime.Enabled = True
        Me.lblBootTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBootTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBootTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBootTime.UseMnemonic = True
        Me.lblBootTime.Visible = True
        Me.lblBootTime.AutoSize = False
        Me.lblBootTime.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblBootTime.Name = "lblBootTime"
        Me.Label5.Text = "Max Requests:"
        Me.Label5.Size = New System.Drawing.Size(73, 17)
        Me.Label5.Location = New System.Drawing.Point(16, 56)
        Me.Label5.TabIndex = 24
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Enabled = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.UseMnemonic = True
        Me.Label5.Visible = True
        Me.Label5.AutoSize = False
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label5.Name = "Label5"
        Me.lblMaxRequests.Text = "0"
        Me.lblMaxRequests.Size = New System.Drawing.Size(145, 17)
        Me.lblMaxRequests.Location = New System.Drawing.Point(96, 56)
        Me.lblMaxRequests.TabIndex = 23
        Me.lblMaxRequests.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblMaxRequests.BackColor = System.Drawing.Color.Transparent
        Me.lblMaxRequests.Enabled = True
        Me.lblMaxRequests.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxRequests.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxRequests.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxRequests.UseMnemonic = True
        Me.lblMaxRequests.Visible = True
        Me.lblMaxRequests.AutoSize = False
        Me.lblMaxRequests.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblMaxRequests.Name = "lblMaxRequests"
        Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.Frame4.Text = "Logging"
        Me.Frame4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame4.Size = New System.Drawing.Size(249, 105)
        Me.Frame4.Location = New System.Drawing.Point(0, 96)
        Me.Frame4.TabIndex = 17
        Me.Frame4.Enabled = True
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Visible = True
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.Name = "Frame4"
        Me.cmdViewLog.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdViewLog.Text = "&View Log"
        Me.cmdViewLog.Size = New System.Drawing.Size(57, 25)
        Me.cmdViewLog.Location = New System.Drawing.Point(16, 72)
        Me.cmdViewLog.TabIndex = 21
        Me.cmdViewLog.BackColor = System.Drawing.SystemColors.Control
        Me.cmdViewLog.CausesValidation = True
        Me.cmdViewLog.Enabled = True
        Me.cmdViewLog.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdViewLog.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdViewLog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdViewLog.TabStop = True
        Me.cmdViewLog.Name = "cmdViewLog"
        Me.cmdClearLog.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdClearLog.Text = "&Clear Log"
        Me.cmdClearLog.Size = New System.Drawing.Size(57, 25)
        Me.cmdClearLog.Location = New System.Drawing.Point(96, 72)
        Me.cmdClearLog.TabIndex = 20
        Me.cmdClearLog.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClearLog.CausesValidation = True
        Me.cmdClearLog.Enabled = True
        Me.cmdClearLog.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClearLog.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClearLog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClearLog.TabStop = True
        Me.cmdClearLog.Name = "cmdClearLog"
        Me.chkLogConnectionRequest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkLogConnectionRequest.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.chkLogConnectionRequest.Text = "Log Connection Requests"
        Me.chkLogConnectionRequest.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkLogConnectionRequest.Size = New System.Drawing.Size(217, 17)
        Me.chkLogConnectionRequest.Location = New System.Drawing.Point(16, 16)
        Me.chkLogConnectionRequest.TabIndex = 19
        Me.chkLogConnectionRequest.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLogConnectionRequest.CausesValidation = True
        Me.chkLogConnectionRequest.Enabled = True
        Me.chkLogConnectionRequest.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLogConnectionRequest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLogConnectionRequest.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkLogConnectionRequest.TabStop = True
        Me.chkLogConnectionRequest.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkLogConnectionRequest.Visible = True
        Me.chkLogConnectionRequest.Name = "chkLogConnectionRequest"
        Me.chkLogStartStop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkLogStartStop.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.chkLogStartStop.Text = "Log Start/Stops"
        Me.chkLogStartStop.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkLogStartStop.Size = New System.Drawing.Size(209, 17)
        Me.chkLogStartStop.Location = New System.Drawing.Point(16, 40)
        Me.chkLogStartStop.TabIndex = 18
        Me.chkLogStartStop.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLogStartStop.CausesValidation = True
        Me.chkLogStartStop.Enabled = True
        Me.chkLogStartStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLogStartStop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLogStartStop.Appearance = System.Windows.Forms.Appearance.Normal
        Me.chkLogStartStop.TabStop = True
        Me.chkLogStartStop.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.chkLogStartStop.Visible = True
        Me.chkLogStartStop.Name = "chkLogStartStop"
        Me._picPage_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(207, Byte), Integer))
        Me._picPage_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._picPage_1.Size = New System.Drawing.Size(257, 217)
        Me._picPage_1.Location = New System.Drawing.Point(96, 8)
        Me._picPage_1.TabIndex = 10
        Me._picPage_1.Dock = System.Windows.Forms.DockStyle.None
        Me._picPage_1.CausesValidation = True
        Me._picPage_1.Enabled = True
        Me._picPage_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._picPage_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._picPage_1.TabStop = True
        Me._picPage_1.Visible = True
        Me._picPage_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._picPage_1.Name = "_picPage_1"
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.Frame2.Text = "Virtual Folders"
        Me.Frame2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame2.Size = New System.Drawing.Size(249, 193)
        Me.Frame2.Location = New System.Drawing.Point(0, 8)
        Me.Frame2.TabIndex = 11
        Me.Frame2.Enabled = True
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Visible = True
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.Name = "Frame2"
        Me.cmdNewVirtualDir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdNewVirtualDir.Text = "&New"
        Me.cmdNewVirtualDir.Size = New System.Drawing.Size(57, 25)
        Me.cmdNewVirtualDir.Location = New System.Drawing.Point(16, 160)
        Me.cmdNewVirtualDir.TabIndex = 14
        Me.cmdNewVirtualDir.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNewVirtualDir.CausesValidation = True
        Me.cmdNewVirtualDir.Enabled = True
        Me.cmdNewVirtualDir.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNewVirtualDir.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNewVirtualDir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNewVirtualDir.TabStop = True
        Me.cmdNewVirtualDir.Name = "cmdNewVirtualDir"
        Me.cmdEditVirtualDir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdEditVirtualDir.Text = "&Edit"
        Me.cmdEditVirtualDir.Size = New System.Drawing.Size(57, 25)
        Me.cmdEditVirtualDir.Location = New System.Drawing.Point(96, 160)
        Me.cmdEditVirtualDir.TabIndex = 13
        Me.cmdEditVirtualDir.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEditVirtualDir.CausesValidation = True
        Me.cmdEditVirtualDir.Enabled = True
        Me.cmdEditVirtualDir.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEditVirtualDir.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEditVirtualDir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEditVirtualDir.TabStop = True
        Me.cmdEditVirtualDir.Name = "cmdEditVirtualDir"
        Me.cmdVirtualDirDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdVirtualDirDelete.Text = "&Delete"
        Me.cmdVirtualDirDelete.Size = New System.Drawing.Size(57, 25)
        Me.cmdVirtualDirDelete.Location = New System.Drawing.Point(176, 160)
        Me.cmdVirtualDirDelete.TabIndex = 12
        Me.cmdVirtualDirDelete.BackColor = System.Drawing.SystemColors.Control
        Me.cmdVirtualDirDelete.CausesValidation = True
        Me.cmdVirtualDirDelete.Enabled = True
        Me.cmdVirtualDirDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdVirtualDirDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdVirtualDirDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdVirtualDirDelete.TabStop = True
        Me.cmdVirtualDirDelete.Name = "cmdVirtualDirDelete"
        Me.lstvwVirtualDirs.Size = New System.Drawing.Size(233, 137)
        Me.lstvwVirtualDirs.Location = New System.Drawing.Point(8, 16)
        Me.lstvwVirtualDirs.TabIndex = 15
        Me.lstvwVirtualDirs.View = System.Windows.Forms.View.Details
        Me.lstvwVirtualDirs.LabelWrap = True
        Me.lstvwVirtualDirs.HideSelection = True
        Me.lstvwVirtualDirs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstvwVirtualDirs.BackColor = System.Drawing.SystemColors.Window
        Me.lstvwVirtualDirs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstvwVirtualDirs.LabelEdit = True
        Me.lstvwVirtualDirs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstvwVirtualDirs.Name = "lstvwVirtualDirs"
        Me._lstvwVirtualDirs_ColumnHeader_1.Text = "Directory"
        Me._lstvwVirtualDirs_ColumnHeader_1.Width = 170
        Me._lstvwVirtualDirs_ColumnHeader_2.Text = "Mapped Directory"
        Me._lstvwVirtualDirs_ColumnHeader_2.Width = 170
        Me._lstvwVirtualDirs_ColumnHeader_3.Text = "Valid Mapping"
        Me._lstvwVirtualDirs_ColumnHeader_3.Width = 170
        Me._picPage_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(207, Byte), Integer))
        Me._picPage_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._picPage_0.Size = New System.Drawing.Size(257, 217)
        Me._picPage_0.Location = New System.Drawing.Point(96, 8)
        Me._picPage_0.TabIndex = 1
        Me._picPage_0.Dock = System.Windows.Forms.DockStyle.None
        Me._picPage_0.CausesValidation = True
        Me._picPage_0.Enabled = True
        Me._picPage_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._picPage_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._picPage_0.TabStop = True
        Me._picPage_0.Visible = True
        Me._picPage_0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._picPage_0.Name = "_picPage_0"
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.Frame1.Text = "Setup"
        Me.Frame1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame1.Size = New System.Drawing.Size(249, 185)
        Me.Frame1.Location = New System.Drawing.Point(0, 8)
        Me.Frame1.TabIndex = 2
        Me.Frame1.Enabled = True
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Visible = True
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.Name = "Frame1"
        Me.txtDefaultDoc.AutoSize = False
        Me.txtDefaultDoc.Size = New System.Drawing.Size(153, 19)
        Me.txtDefaultDoc.Location = New System.Drawing.Point(88, 64)
        Me.txtDefaultDoc.TabIndex = 5
        Me.txtDefaultDoc.Text = "index.html"
        Me.txtDefaultDoc.AcceptsReturn = True
        Me.txtDefaultDoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDefaultDoc.BackColor = System.Drawing.SystemColors.Window
        Me.txtDefaultDoc.CausesValidation = True
        Me.txtDefaultDoc.Enabled = True
        Me.txtDefaultDoc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDefaultDoc.HideSelection = True
        Me.txtDefaultDoc.ReadOnly = False
        Me.txtDefaultDoc.MaxLength = 0
        Me.txtDefaultDoc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDefaultDoc.Multiline = False
        Me.txtDefaultDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDefaultDoc.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtDefaultDoc.TabStop = True
        Me.txtDefaultDoc.Visible = True
        Me.txtDefaultDoc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDefaultDoc.Name = "txtDefaultDoc"
        Me.txtPortNo.AutoSize = False
        Me.txtPortNo.Size = New System.Drawing.Size(57, 19)
        Me.txtPortNo.Location = New System.Drawing.Point(88, 40)
        Me.txtPortNo.TabIndex = 4
        Me.txtPortNo.Text = "80"
        Me.txtPortNo.AcceptsReturn = True
        Me.txtPortNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPortNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtPortNo.CausesValidation = True
        Me.txtPortNo.Enabled = True
        Me.txtPortNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPortNo.HideSelection = True
        Me.txtPortNo.ReadOnly = False
        Me.txtPortNo.MaxLength = 0
        Me.txtPortNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPortNo.Multiline = False
        Me.txtPortNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPortNo.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtPortNo.TabStop = True
        Me.txtPortNo.Visible = True
        Me.txtPortNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPortNo.Name = "txtPortNo"
        Me.cmdStartStop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdStartStop.Text = "&Start"
        Me.cmdStartStop.Size = New System.Drawing.Size(65, 21)
        Me.cmdStartStop.Location = New System.Drawing.Point(176, 152)
        Me.cmdStartStop.TabIndex = 3
        Me.cmdStartStop.BackColor = System.Drawing.SystemColors.Control
        Me.cmdStartStop.CausesValidation = True
        Me.cmdStartStop.Enabled = True
        Me.cmdStartStop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStartStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStartStop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStartStop.TabStop = True
        Me.cmdStartStop.Name = "cmdStartStop"
        Me._sckServer_0.OcxState = CType(resources.GetObject("_sckServer_0.OcxState"), System.Windows.Forms.AxHost.State)
        Me._sckServer_0.Location = New System.Drawing.Point(-16, 16)
        Me._sckServer_0.Name = "_sckServer_0"
        Me.Label1.Text = "Port Number:"
        Me.Label1.Size = New System.Drawing.Size(129, 17)
        Me.Label1.Location = New System.Drawing.Point(16, 40)
        Me.Label1.TabIndex = 9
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
        Me.Label3.Text = "Default File:"
        Me.Label3.Size = New System.Drawing.Size(65, 17)
        Me.Label3.Location = New System.Drawing.Point(16, 64)
        Me.Label3.TabIndex = 8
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
        Me.Label6.Text = "I.P. Address:"
        Me.Label6.Size = New System.Drawing.Size(73, 17)
        Me.Label6.Location = New System.Drawing.Point(16, 16)
        Me.Label6.TabIndex = 7
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Enabled = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.UseMnemonic = True
        Me.Label6.Visible = True
        Me.Label6.AutoSize = False
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label6.Name = "Label6"
        Me.lblIPAddress.Text = "(unknown)"
        Me.lblIPAddress.Size = New System.Drawing.Size(153, 17)
        Me.lblIPAddress.Location = New System.Drawing.Point(88, 16)
        Me.lblIPAddress.TabIndex = 6
        Me.lblIPAddress.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblIPAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblIPAddress.Enabled = True
        Me.lblIPAddress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIPAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIPAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIPAddress.UseMnemonic = True
        Me.lblIPAddress.Visible = True
        Me.lblIPAddress.AutoSize = False
        Me.lblIPAddress.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblIPAddress.Name = "lblIPAddress"
        Me.ilsCategory.ImageSize = New System.Drawing.Size(32, 32)
        Me.ilsCategory.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ilsCategory.ImageStream = CType(resources.GetObject("ilsCategory.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilsCategory.Images.SetKeyName(0, "")
        Me.ilsCategory.Images.SetKeyName(1, "")
        Me.ilsCategory.Images.SetKeyName(2, "")
        Me.lstViewCat.Size = New System.Drawing.Size(81, 217)
        Me.lstViewCat.Location = New System.Drawing.Point(8, 8)
        Me.lstViewCat.TabIndex = 0
        Me.lstViewCat.LabelEdit = False
        Me.lstViewCat.LabelWrap = True
        Me.lstViewCat.HideSelection = True
        Me.lstViewCat.LargeImageList = Me.ilsCategory
        Me.lstViewCat.SmallImageList = Me.ilsCategory
        Me.lstViewCat.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstViewCat.BackColor = System.Drawing.SystemColors.Window
        Me.lstViewCat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstViewCat.Name = "lstViewCat"
        Me.Label7.Text = "My Web Server by Jallemex.Free to distriibute."
        Me.Label7.Size = New System.Drawing.Size(345, 17)
        Me.Label7.Location = New System.Drawing.Point(8, 232)
        Me.Label7.TabIndex = 29
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Enabled = True
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.UseMnemonic = True
        Me.Label7.Visible = True
        Me.Label7.AutoSize = False
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label7.Name = "Label7"
        Me.Controls.Add(_picPage_2)
        Me.Controls.Add(_picPage_1)
        Me.Controls.Add(_picPage_0)
        Me.Controls.Add(lstViewCat)
        Me.Controls.Add(Label7)
        Me._picPage_2.Controls.Add(Frame3)
        Me._picPage_2.Controls.Add(Frame4)
        Me.Frame3.Controls.Add(Label2)
        Me.Frame3.Controls.Add(lblTotalConnections)
        Me.Frame3.Controls.Add(Label4)
        Me.Frame3.Controls.Add(lblBootTime)
        Me.Frame3.Controls.Add(Label5)
        Me.Frame3.Controls.Add(lblMaxRequests)
        Me.Frame4.Controls.Add(cmdViewLog)
        Me.Frame4.Controls.Add(cmdClearLog)
        Me.Frame4.Controls.Add(chkLogConnectionRequest)
        Me.Frame4.Controls.Add(chkLogStartStop)
        Me._picPage_1.Controls.Add(Frame2)
        Me.Frame2.Controls.Add(cmdNewVirtualDir)
        Me.Frame2.Controls.Add(cmdEditVirtualDir)
        Me.Frame2.Controls.Add(cmdVirtualDirDelete)
        Me.Frame2.Controls.Add(lstvwVirtualDirs)
        Me.lstvwVirtualDirs.Columns.Add(_lstvwVirtualDirs_ColumnHeader_1)
        Me.lstvwVirtualDirs.Columns.Add(_lstvwVirtualDirs_ColumnHeader_2)
        Me.lstvwVirtualDirs.Columns.Add(_lstvwVirtualDirs_ColumnHeader_3)
        Me._picPage_0.Controls.Add(Frame1)
        Me.Frame1.Controls.Add(txtDefaultDoc)
        Me.Frame1.Controls.Add(txtPortNo)
        Me.Frame1.Controls.Add(cmdStartStop)
        Me.Frame1.Controls.Add(_sckServer_0)
        Me.Frame1.Controls.Add(Label1)
        Me.Frame1.Controls.Add(Label3)
        Me.Frame1.Controls.Add(Label6)
        Me.Frame1.Controls.Add(lblIPAddress)
        Me.picPage.SetIndex(_picPage_2, CType(2, Short))
        Me.picPage.SetIndex(_picPage_1, CType(1, Short))
        Me.picPage.SetIndex(_picPage_0, CType(0, Short))
        Me.sckServer.SetIndex(_sckServer_0, CType(0, Short))
        CType(Me.sckServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._sckServer_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me._picPage_2.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me._picPage_1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.lstvwVirtualDirs.ResumeLayout(False)
        Me._picPage_0.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region
End Class
