<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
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
    Public WithEvents ScrFade As System.Windows.Forms.HScrollBar
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents tmrFade As System.Windows.Forms.Timer
    Public WithEvents _optFade_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optFade_0 As System.Windows.Forms.RadioButton
    Public WithEvents cmdFade As System.Windows.Forms.Button
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents _txtFileName_0 As System.Windows.Forms.TextBox
    Public WithEvents _ScrVol_0 As System.Windows.Forms.HScrollBar
    Public WithEvents _cmdPause_0 As System.Windows.Forms.Button
    Public WithEvents _cmdOpen_0 As System.Windows.Forms.Button
    Public WithEvents _cmdStop_0 As System.Windows.Forms.Button
    Public WithEvents _cmdPlay_0 As System.Windows.Forms.Button
    Public WithEvents _ProgBar_0 As System.Windows.Forms.ProgressBar
    Public WithEvents _lblVol_0 As System.Windows.Forms.Label
    Public WithEvents _lblTime_0 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _ScrVol_1 As System.Windows.Forms.HScrollBar
    Public WithEvents _cmdPlay_1 As System.Windows.Forms.Button
    Public WithEvents _cmdStop_1 As System.Windows.Forms.Button
    Public WithEvents _cmdPause_1 As System.Windows.Forms.Button
    Public WithEvents _txtFileName_1 As System.Windows.Forms.TextBox
    Public WithEvents _cmdOpen_1 As System.Windows.Forms.Button
    Public WithEvents _ProgBar_1 As System.Windows.Forms.ProgressBar
    Public WithEvents _lblVol_1 As System.Windows.Forms.Label
    Public WithEvents _lblTime_1 As System.Windows.Forms.Label
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public CD1Open As System.Windows.Forms.OpenFileDialog
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.ScrFade = New System.Windows.Forms.HScrollBar
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.tmrFade = New System.Windows.Forms.Timer(components)
        Me._optFade_1 = New System.Windows.Forms.RadioButton
        Me._optFade_0 = New System.Windows.Forms.RadioButton
        Me.cmdFade = New System.Windows.Forms.Button
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me._txtFileName_0 = New System.Windows.Forms.TextBox
        Me._ScrVol_0 = New System.Windows.Forms.HScrollBar
        Me._cmdPause_0 = New System.Windows.Forms.Button
        Me._cmdOpen_0 = New System.Windows.Forms.Button
        Me._cmdStop_0 = New System.Windows.Forms.Button
        Me._cmdPlay_0 = New System.Windows.Forms.Button
        Me._ProgBar_0 = New System.Windows.Forms.ProgressBar
        Me._lblVol_0 = New System.Windows.Forms.Label
        Me._lblTime_0 = New System.Windows.Forms.Label
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me._ScrVol_1 = New System.Windows.Forms.HScrollBar
        Me._cmdPlay_1 = New System.Windows.Forms.Button
        Me._cmdStop_1 = New System.Windows.Forms.Button
        Me._cmdPause_1 = New System.Windows.Forms.Button
        Me._txtFileName_1 = New System.Windows.Forms.TextBox
        Me._cmdOpen_1 = New System.Windows.Forms.Button
        Me._ProgBar_1 = New System.Windows.Forms.ProgressBar
        Me._lblVol_1 = New System.Windows.Forms.Label
        Me._lblTime_1 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(components)
        Me.CD1Open = New System.Windows.Forms.OpenFileDialog
        Me.ProgBar = New Microsoft.VisualBasic.Compatibility.VB6.ProgressBarArray(components)
        Me.ScrVol = New Microsoft.VisualBasic.Compatibility.VB6.HScrollBarArray(components)
        Me.cmdOpen = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(components)
        Me.cmdPause = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(components)
        Me.cmdPlay = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(components)
        Me.cmdStop = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(components)
        Me.lblTime = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
        Me.lblVol = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
        Me.optFade = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(components)
        Me.txtFileName = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        CType(Me.ScrVol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdOpen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdPause, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdPlay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdStop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblVol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optFade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Form1
        '
        Me.Text = "Form1"
        Me.ClientSize = New System.Drawing.Size(601, 314)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "Form1"
        '
        'Frame1
        '
        Me.Frame1.Text = "Manual Fade"
        Me.Frame1.Size = New System.Drawing.Size(265, 57)
        Me.Frame1.Location = New System.Drawing.Point(168, 176)
        Me.Frame1.TabIndex = 24
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Enabled = True
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Visible = True
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.Name = "Frame1"
        '
        'ScrFade
        '
        Me.ScrFade.Size = New System.Drawing.Size(217, 17)
        Me.ScrFade.Location = New System.Drawing.Point(24, 24)
        Me.ScrFade.Maximum = 200
        Me.ScrFade.TabIndex = 25
        Me.ScrFade.Value = 100
        Me.ScrFade.CausesValidation = True
        Me.ScrFade.Enabled = True
        Me.ScrFade.LargeChange = 1
        Me.ScrFade.Minimum = 0
        Me.ScrFade.Cursor = System.Windows.Forms.Cursors.Default
        Me.ScrFade.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ScrFade.SmallChange = 1
        Me.ScrFade.TabStop = True
        Me.ScrFade.Visible = True
        Me.ScrFade.Name = "ScrFade"
        '
        'Frame2
        '
        Me.Frame2.Text = "Auto Fade"
        Me.Frame2.Size = New System.Drawing.Size(265, 57)
        Me.Frame2.Location = New System.Drawing.Point(168, 240)
        Me.Frame2.TabIndex = 20
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Enabled = True
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Visible = True
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.Name = "Frame2"
        '
        'tmrFade
        '
        Me.tmrFade.Enabled = False
        Me.tmrFade.Interval = 50
        '
        '_optFade_1
        '
        Me._optFade_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optFade_1.Text = "Fade B to A"
        Me._optFade_1.Size = New System.Drawing.Size(81, 17)
        Me._optFade_1.Location = New System.Drawing.Point(104, 24)
        Me._optFade_1.TabIndex = 23
        Me._optFade_1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optFade_1.BackColor = System.Drawing.SystemColors.Control
        Me._optFade_1.CausesValidation = True
        Me._optFade_1.Enabled = True
        Me._optFade_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optFade_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optFade_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optFade_1.Appearance = System.Windows.Forms.Appearance.Normal
        Me._optFade_1.TabStop = True
        Me._optFade_1.Checked = False
        Me._optFade_1.Visible = True
        Me._optFade_1.Name = "_optFade_1"
        '
        '_optFade_0
        '
        Me._optFade_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optFade_0.Text = "Fade A to B"
        Me._optFade_0.Size = New System.Drawing.Size(81, 17)
        Me._optFade_0.Location = New System.Drawing.Point(16, 24)
        Me._optFade_0.TabIndex = 22
        Me._optFade_0.Checked = True
        Me._optFade_0.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._optFade_0.BackColor = System.Drawing.SystemColors.Control
        Me._optFade_0.CausesValidation = True
        Me._optFade_0.Enabled = True
        Me._optFade_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optFade_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optFade_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optFade_0.Appearance = System.Windows.Forms.Appearance.Normal
        Me._optFade_0.TabStop = True
        Me._optFade_0.Visible = True
        Me._optFade_0.Name = "_optFade_0"
        '
        'cmdFade
        '
        Me.cmdFade.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdFade.Text = "Fade"
        Me.cmdFade.Size = New System.Drawing.Size(65, 21)
        Me.cmdFade.Location = New System.Drawing.Point(192, 21)
        Me.cmdFade.TabIndex = 21
        Me.cmdFade.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFade.CausesValidation = True
        Me.cmdFade.Enabled = True
        Me.cmdFade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFade.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFade.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFade.TabStop = True
        Me.cmdFade.Name = "cmdFade"
        '
        'Frame3
        '
        Me.Frame3.Text = "Track A"
        Me.Frame3.Size = New System.Drawing.Size(281, 137)
        Me.Frame3.Location = New System.Drawing.Point(8, 24)
        Me.Frame3.TabIndex = 10
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Enabled = True
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Visible = True
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.Name = "Frame3"
        '
        '_txtFileName_0
        '
        Me._txtFileName_0.AutoSize = False
        Me._txtFileName_0.Size = New System.Drawing.Size(265, 19)
        Me._txtFileName_0.Location = New System.Drawing.Point(8, 16)
        Me._txtFileName_0.TabIndex = 16
        Me._txtFileName_0.AcceptsReturn = True
        Me._txtFileName_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me._txtFileName_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtFileName_0.CausesValidation = True
        Me._txtFileName_0.Enabled = True
        Me._txtFileName_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFileName_0.HideSelection = True
        Me._txtFileName_0.ReadOnly = False
        Me._txtFileName_0.MaxLength = 0
        Me._txtFileName_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFileName_0.Multiline = False
        Me._txtFileName_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFileName_0.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._txtFileName_0.TabStop = True
        Me._txtFileName_0.Visible = True
        Me._txtFileName_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._txtFileName_0.Name = "_txtFileName_0"
        '
        '_ScrVol_0
        '
        Me._ScrVol_0.Size = New System.Drawing.Size(217, 17)
        Me._ScrVol_0.Location = New System.Drawing.Point(8, 112)
        Me._ScrVol_0.Maximum = 100
        Me._ScrVol_0.TabIndex = 15
        Me._ScrVol_0.Value = 100
        Me._ScrVol_0.CausesValidation = True
        Me._ScrVol_0.Enabled = True
        Me._ScrVol_0.LargeChange = 1
        Me._ScrVol_0.Minimum = 0
        Me._ScrVol_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._ScrVol_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ScrVol_0.SmallChange = 1
        Me._ScrVol_0.TabStop = True
        Me._ScrVol_0.Visible = True
        Me._ScrVol_0.Name = "_ScrVol_0"
        '
        '_cmdPause_0
        '
        Me._cmdPause_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._cmdPause_0.Text = "Pause"
        Me._cmdPause_0.Size = New System.Drawing.Size(73, 21)
        Me._cmdPause_0.Location = New System.Drawing.Point(88, 40)
        Me._cmdPause_0.TabIndex = 14
        Me._cmdPause_0.BackColor = System.Drawing.SystemColors.Control
        Me._cmdPause_0.CausesValidation = True
        Me._cmdPause_0.Enabled = True
        Me._cmdPause_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdPause_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdPause_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdPause_0.TabStop = True
        Me._cmdPause_0.Name = "_cmdPause_0"
        '
        '_cmdOpen_0
        '
        Me._cmdOpen_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._cmdOpen_0.Text = "Open"
        Me._cmdOpen_0.Size = New System.Drawing.Size(73, 21)
        Me._cmdOpen_0.Location = New System.Drawing.Point(8, 40)
        Me._cmdOpen_0.TabIndex = 13
        Me._cmdOpen_0.BackColor = System.Drawing.SystemColors.Control
        Me._cmdOpen_0.CausesValidation = True
        Me._cmdOpen_0.Enabled = True
        Me._cmdOpen_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdOpen_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdOpen_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdOpen_0.TabStop = True
        Me._cmdOpen_0.Name = "_cmdOpen_0"
        '
        '_cmdStop_0
        '
        Me._cmdStop_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._cmdStop_0.Text = "Stop"
        Me._cmdStop_0.Size = New System.Drawing.Size(73, 21)
        Me._cmdStop_0.Location = New System.Drawing.Point(88, 64)
        Me._cmdStop_0.TabIndex = 12
        Me._cmdStop_0.BackColor = System.Drawing.SystemColors.Control
        Me._cmdStop_0.CausesValidation = True
        Me._cmdStop_0.Enabled = True
        Me._cmdStop_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdStop_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdStop_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdStop_0.TabStop = True
        Me._cmdStop_0.Name = "_cmdStop_0"
        '
        '_cmdPlay_0
        '
        Me._cmdPlay_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._cmdPlay_0.Text = "Play"
        Me._cmdPlay_0.Size = New System.Drawing.Size(73, 21)
        Me._cmdPlay_0.Location = New System.Drawing.Point(8, 64)
        Me._cmdPlay_0.TabIndex = 11
        Me._cmdPlay_0.BackColor = System.Drawing.SystemColors.Control
        Me._cmdPlay_0.CausesValidation = True
        Me._cmdPlay_0.Enabled = True
        Me._cmdPlay_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdPlay_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdPlay_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdPlay_0.TabStop = True
        Me._cmdPlay_0.Name = "_cmdPlay_0"
        '
        '_ProgBar_0
        '
        Me._ProgBar_0.Size = New System.Drawing.Size(217, 17)
        Me._ProgBar_0.Location = New System.Drawing.Point(8, 88)
        Me._ProgBar_0.TabIndex = 17
        Me._ProgBar_0.Name = "_ProgBar_0"
        '
        '_lblVol_0
        '
        Me._lblVol_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._lblVol_0.BackColor = System.Drawing.Color.Transparent
        Me._lblVol_0.Text = "100%"
        Me._lblVol_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lblVol_0.Size = New System.Drawing.Size(41, 17)
        Me._lblVol_0.Location = New System.Drawing.Point(232, 112)
        Me._lblVol_0.TabIndex = 19
        Me._lblVol_0.Enabled = True
        Me._lblVol_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblVol_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblVol_0.UseMnemonic = True
        Me._lblVol_0.Visible = True
        Me._lblVol_0.AutoSize = False
        Me._lblVol_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblVol_0.Name = "_lblVol_0"
        '
        '_lblTime_0
        '
        Me._lblTime_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._lblTime_0.BackColor = System.Drawing.Color.Transparent
        Me._lblTime_0.Text = "00:00:00 - 00:00:00"
        Me._lblTime_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lblTime_0.Size = New System.Drawing.Size(105, 17)
        Me._lblTime_0.Location = New System.Drawing.Point(168, 40)
        Me._lblTime_0.TabIndex = 18
        Me._lblTime_0.Enabled = True
        Me._lblTime_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTime_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTime_0.UseMnemonic = True
        Me._lblTime_0.Visible = True
        Me._lblTime_0.AutoSize = False
        Me._lblTime_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblTime_0.Name = "_lblTime_0"
        '
        'Frame4
        '
        Me.Frame4.Text = "Track B"
        Me.Frame4.Size = New System.Drawing.Size(281, 137)
        Me.Frame4.Location = New System.Drawing.Point(312, 24)
        Me.Frame4.TabIndex = 0
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Enabled = True
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Visible = True
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.Name = "Frame4"
        '
        '_ScrVol_1
        '
        Me._ScrVol_1.Size = New System.Drawing.Size(217, 17)
        Me._ScrVol_1.Location = New System.Drawing.Point(8, 112)
        Me._ScrVol_1.Maximum = 100
        Me._ScrVol_1.TabIndex = 6
        Me._ScrVol_1.Value = 100
        Me._ScrVol_1.CausesValidation = True
        Me._ScrVol_1.Enabled = True
        Me._ScrVol_1.LargeChange = 1
        Me._ScrVol_1.Minimum = 0
        Me._ScrVol_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ScrVol_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ScrVol_1.SmallChange = 1
        Me._ScrVol_1.TabStop = True
        Me._ScrVol_1.Visible = True
        Me._ScrVol_1.Name = "_ScrVol_1"
        '
        '_cmdPlay_1
        '
        Me._cmdPlay_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._cmdPlay_1.Text = "Play"
        Me._cmdPlay_1.Size = New System.Drawing.Size(73, 21)
        Me._cmdPlay_1.Location = New System.Drawing.Point(8, 64)
        Me._cmdPlay_1.TabIndex = 5
        Me._cmdPlay_1.BackColor = System.Drawing.SystemColors.Control
        Me._cmdPlay_1.CausesValidation = True
        Me._cmdPlay_1.Enabled = True
        Me._cmdPlay_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdPlay_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdPlay_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdPlay_1.TabStop = True
        Me._cmdPlay_1.Name = "_cmdPlay_1"
        '
        '_cmdStop_1
        '
        Me._cmdStop_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._cmdStop_1.Text = "Stop"
        Me._cmdStop_1.Size = New System.Drawing.Size(73, 21)
        Me._cmdStop_1.Location = New System.Drawing.Point(88, 64)
        Me._cmdStop_1.TabIndex = 4
        Me._cmdStop_1.BackColor = System.Drawing.SystemColors.Control
        Me._cmdStop_1.CausesValidation = True
        Me._cmdStop_1.Enabled = True
        Me._cmdStop_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdStop_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdStop_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdStop_1.TabStop = True
        Me._cmdStop_1.Name = "_cmdStop_1"
        '
        '_cmdPause_1
        '
        Me._cmdPause_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._cmdPause_1.Text = "Pause"
        Me._cmdPause_1.Size = New System.Drawing.Size(73, 21)
        Me._cmdPause_1.Location = New System.Drawing.Point(88, 40)
        Me._cmdPause_1.TabIndex = 3
        Me._cmdPause_1.BackColor = System.Drawing.SystemColors.Control
        Me._cmdPause_1.CausesValidation = True
        Me._cmdPause_1.Enabled = True
        Me._cmdPause_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdPause_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdPause_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdPause_1.TabStop = True
        Me._cmdPause_1.Name = "_cmdPause_1"
        '
        '_txtFileName_1
        '
        Me._txtFileName_1.AutoSize = False
        Me._txtFileName_1.Size = New System.Drawing.Size(265, 19)
        Me._txtFileName_1.Location = New System.Drawing.Point(8, 16)
        Me._txtFileName_1.TabIndex = 2
        Me._txtFileName_1.AcceptsReturn = True
        Me._txtFileName_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me._txtFileName_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtFileName_1.CausesValidation = True
        Me._txtFileName_1.Enabled = True
        Me._txtFileName_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFileName_1.HideSelection = True
        Me._txtFileName_1.ReadOnly = False
        Me._txtFileName_1.MaxLength = 0
        Me._txtFileName_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFileName_1.Multiline = False
        Me._txtFileName_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFileName_1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._txtFileName_1.TabStop = True
        Me._txtFileName_1.Visible = True
        Me._txtFileName_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._txtFileName_1.Name = "_txtFileName_1"
        '
        '_cmdOpen_1
        '
        Me._cmdOpen_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._cmdOpen_1.Text = "Open"
        Me._cmdOpen_1.Size = New System.Drawing.Size(73, 21)
        Me._cmdOpen_1.Location = New System.Drawing.Point(8, 40)
        Me._cmdOpen_1.TabIndex = 1
        Me._cmdOpen_1.BackColor = System.Drawing.SystemColors.Control
        Me._cmdOpen_1.CausesValidation = True
        Me._cmdOpen_1.Enabled = True
        Me._cmdOpen_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._cmdOpen_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdOpen_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdOpen_1.TabStop = True
        Me._cmdOpen_1.Name = "_cmdOpen_1"
        '
        '_ProgBar_1
        '
        Me._ProgBar_1.Size = New System.Drawing.Size(217, 17)
        Me._ProgBar_1.Location = New System.Drawing.Point(8, 88)
        Me._ProgBar_1.TabIndex = 7
        Me._ProgBar_1.Name = "_ProgBar_1"
        '
        '_lblVol_1
        '
        Me._lblVol_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._lblVol_1.BackColor = System.Drawing.Color.Transparent
        Me._lblVol_1.Text = "100%"
        Me._lblVol_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lblVol_1.Size = New System.Drawing.Size(41, 17)
        Me._lblVol_1.Location = New System.Drawing.Point(232, 112)
        Me._lblVol_1.TabIndex = 9
        Me._lblVol_1.Enabled = True
        Me._lblVol_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblVol_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblVol_1.UseMnemonic = True
        Me._lblVol_1.Visible = True
        Me._lblVol_1.AutoSize = False
        Me._lblVol_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblVol_1.Name = "_lblVol_1"
        '
        '_lblTime_1
        '
        Me._lblTime_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._lblTime_1.BackColor = System.Drawing.Color.Transparent
        Me._lblTime_1.Text = "00:00:00 - 00:00:00"
        Me._lblTime_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lblTime_1.Size = New System.Drawing.Size(105, 17)
        Me._lblTime_1.Location = New System.Drawing.Point(168, 40)
        Me._lblTime_1.TabIndex = 8
        Me._lblTime_1.Enabled = True
        Me._lblTime_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTime_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTime_1.UseMnemonic = True
        Me._lblTime_1.Visible = True
        Me._lblTime_1.AutoSize = False
        Me._lblTime_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblTime_1.Name = "_lblTime_1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        Me.Timer1.Enabled = True
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame4)
        Me.Frame1.Controls.Add(Me.ScrFade)
        Me.Frame2.Controls.Add(Me._optFade_1)
        Me.Frame2.Controls.Add(Me._optFade_0)
        Me.Frame2.Controls.Add(Me.cmdFade)
        Me.Frame3.Controls.Add(Me._txtFileName_0)
        Me.Frame3.Controls.Add(Me._ScrVol_0)
        Me.Frame3.Controls.Add(Me._cmdPause_0)
        Me.Frame3.Controls.Add(Me._cmdOpen_0)
        Me.Frame3.Controls.Add(Me._cmdStop_0)
        Me.Frame3.Controls.Add(Me._cmdPlay_0)
        Me.Frame3.Controls.Add(Me._ProgBar_0)
        Me.Frame3.Controls.Add(Me._lblVol_0)
        Me.Frame3.Controls.Add(Me._lblTime_0)
        Me.Frame4.Controls.Add(Me._ScrVol_1)
        Me.Frame4.Controls.Add(Me._cmdPlay_1)
        Me.Frame4.Controls.Add(Me._cmdStop_1)
        Me.Frame4.Controls.Add(Me._cmdPause_1)
        Me.Frame4.Controls.Add(Me._txtFileName_1)
        Me.Frame4.Controls.Add(Me._cmdOpen_1)
        Me.Frame4.Controls.Add(Me._ProgBar_1)
        Me.Frame4.Controls.Add(Me._lblVol_1)
        Me.Frame4.Controls.Add(Me._lblTime_1)
        Me.ProgBar.SetIndex(Me._ProgBar_0, CType(0, Short))
        Me.ProgBar.SetIndex(Me._ProgBar_1, CType(1, Short))
        Me.ScrVol.SetIndex(Me._ScrVol_0, CType(0, Short))
        Me.ScrVol.SetIndex(Me._ScrVol_1, CType(1, Short))
        Me.cmdOpen.SetIndex(Me._cmdOpen_0, CType(0, Short))
        Me.cmdOpen.SetIndex(Me._cmdOpen_1, CType(1, Short))
        Me.cmdPause.SetIndex(Me._cmdPause_0, CType(0, Short))
        Me.cmdPause.SetIndex(Me._cmdPause_1, CType(1, Short))
        Me.cmdPlay.SetIndex(Me._cmdPlay_0, CType(0, Short))
        Me.cmdPlay.SetIndex(Me._cmdPlay_1, CType(1, Short))
        Me.cmdStop.SetIndex(Me._cmdStop_0, CType(0, Short))
        Me.cmdStop.SetIndex(Me._cmdStop_1, CType(1, Short))
        Me.lblTime.SetIndex(Me._lblTime_0, CType(0, Short))
        Me.lblTime.SetIndex(Me._lblTime_1, CType(1, Short))
        Me.lblVol.SetIndex(Me._lblVol_0, CType(0, Short))
        Me.lblVol.SetIndex(Me._lblVol_1, CType(1, Short))
        Me.optFade.SetIndex(Me._optFade_1, CType(1, Short))
        Me.optFade.SetIndex(Me._optFade_0, CType(0, Short))
        Me.txtFileName.SetIndex(Me._txtFileName_0, CType(0, Short))
        Me.txtFileName.SetIndex(Me._txtFileName_1, CType(1, Short))
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optFade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblVol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdStop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdPlay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdPause, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdOpen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScrVol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Public WithEvents ProgBar As Microsoft.VisualBasic.Compatibility.VB6.ProgressBarArray
    Public WithEvents ScrVol As Microsoft.VisualBasic.Compatibility.VB6.HScrollBarArray
    Public WithEvents cmdOpen As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents cmdPause As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents cmdPlay As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents cmdStop As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents lblTime As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblVol As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents optFade As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents txtFileName As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
#End Region
End Class
