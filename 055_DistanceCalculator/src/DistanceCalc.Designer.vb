<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class DistanceCalc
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
	Public WithEvents btnCalculate As System.Windows.Forms.Button
	Public WithEvents txtLatEnd As System.Windows.Forms.TextBox
	Public WithEvents txtLonStart As System.Windows.Forms.TextBox
	Public WithEvents txtLonEnd As System.Windows.Forms.TextBox
	Public WithEvents txtLatStart As System.Windows.Forms.TextBox
	Public WithEvents lblResult As System.Windows.Forms.Label
	Public WithEvents lblPointB As System.Windows.Forms.Label
	Public WithEvents lblPointA As System.Windows.Forms.Label
	Public WithEvents lblDistance As System.Windows.Forms.Label
	Public WithEvents lblLonEnd As System.Windows.Forms.Label
	Public WithEvents lblLatEnd As System.Windows.Forms.Label
	Public WithEvents lblLonStart As System.Windows.Forms.Label
	Public WithEvents lblLatStart As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DistanceCalc))
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.btnCalculate = New System.Windows.Forms.Button
		Me.txtLatEnd = New System.Windows.Forms.TextBox
		Me.txtLonStart = New System.Windows.Forms.TextBox
		Me.txtLonEnd = New System.Windows.Forms.TextBox
		Me.txtLatStart = New System.Windows.Forms.TextBox
		Me.lblResult = New System.Windows.Forms.Label
		Me.lblPointB = New System.Windows.Forms.Label
		Me.lblPointA = New System.Windows.Forms.Label
		Me.lblDistance = New System.Windows.Forms.Label
		Me.lblLonEnd = New System.Windows.Forms.Label
		Me.lblLatEnd = New System.Windows.Forms.Label
		Me.lblLonStart = New System.Windows.Forms.Label
		Me.lblLatStart = New System.Windows.Forms.Label
		Me.SuspendLayout()
		ToolTip1.Active = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "Distance Calculator"
		Me.ClientSize = New System.Drawing.Size(486, 223)
		Me.Location = New System.Drawing.Point(222, 148)
		Me.Icon = CType(resources.GetObject("DistanceCalc.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ControlBox = True
		Me.Enabled = True
		Me.KeyPreview = False
		Me.MinimizeBox = True
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "DistanceCalc"
		Me.btnCalculate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnCalculate.Text = "&Calculate"
		Me.btnCalculate.Size = New System.Drawing.Size(81, 33)
		Me.btnCalculate.Location = New System.Drawing.Point(392, 108)
		Me.btnCalculate.TabIndex = 4
		Me.btnCalculate.BackColor = System.Drawing.SystemColors.Control
		Me.btnCalculate.CausesValidation = True
		Me.btnCalculate.Enabled = True
		Me.btnCalculate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnCalculate.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnCalculate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnCalculate.TabStop = True
		Me.btnCalculate.Name = "btnCalculate"
		Me.txtLatEnd.AutoSize = False
		Me.txtLatEnd.Size = New System.Drawing.Size(97, 19)
		Me.txtLatEnd.Location = New System.Drawing.Point(88, 96)
		Me.txtLatEnd.TabIndex = 2
		Me.txtLatEnd.Text = "33.46439"
		Me.txtLatEnd.AcceptsReturn = True
		Me.txtLatEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtLatEnd.BackColor = System.Drawing.SystemColors.Window
		Me.txtLatEnd.CausesValidation = True
		Me.txtLatEnd.Enabled = True
		Me.txtLatEnd.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLatEnd.HideSelection = True
		Me.txtLatEnd.ReadOnly = False
		Me.txtLatEnd.MaxLength = 0
		Me.txtLatEnd.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLatEnd.MultiLine = False
		Me.txtLatEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLatEnd.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.txtLatEnd.TabStop = True
		Me.txtLatEnd.Visible = True
		Me.txtLatEnd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtLatEnd.Name = "txtLatEnd"
		Me.txtLonStart.AutoSize = False
		Me.txtLonStart.Size = New System.Drawing.Size(97, 19)
		Me.txtLonStart.Location = New System.Drawing.Point(248, 32)
		Me.txtLonStart.TabIndex = 1
		Me.txtLonStart.Text = "-118.28309"
		Me.txtLonStart.AcceptsReturn = True
		Me.txtLonStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtLonStart.BackColor = System.Drawing.SystemColors.Window
		Me.txtLonStart.CausesValidation = True
		Me.txtLonStart.Enabled = True
		Me.txtLonStart.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLonStart.HideSelection = True
		Me.txtLonStart.ReadOnly = False
		Me.txtLonStart.MaxLength = 0
		Me.txtLonStart.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLonStart.MultiLine = False
		Me.txtLonStart.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLonStart.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.txtLonStart.TabStop = True
		Me.txtLonStart.Visible = True
		Me.txtLonStart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtLonStart.Name = "txtLonStart"
		Me.txtLonEnd.AutoSize = False
		Me.txtLonEnd.Size = New System.Drawing.Size(97, 19)
		Me.txtLonEnd.Location = New System.Drawing.Point(248, 96)
		Me.txtLonEnd.TabIndex = 3
		Me.txtLonEnd.Text = "-112.08282"
		Me.txtLonEnd.AcceptsReturn = True
		Me.txtLonEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtLonEnd.BackColor = System.Drawing.SystemColors.Window
		Me.txtLonEnd.CausesValidation = True
		Me.txtLonEnd.Enabled = True
		Me.txtLonEnd.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLonEnd.HideSelection = True
		Me.txtLonEnd.ReadOnly = False
		Me.txtLonEnd.MaxLength = 0
		Me.txtLonEnd.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLonEnd.MultiLine = False
		Me.txtLonEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLonEnd.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.txtLonEnd.TabStop = True
		Me.txtLonEnd.Visible = True
		Me.txtLonEnd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtLonEnd.Name = "txtLonEnd"
		Me.txtLatStart.AutoSize = False
		Me.txtLatStart.Size = New System.Drawing.Size(97, 19)
		Me.txtLatStart.Location = New System.Drawing.Point(88, 32)
		Me.txtLatStart.TabIndex = 0
		Me.txtLatStart.Text = "33.06965"
		Me.txtLatStart.AcceptsReturn = True
		Me.txtLatStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtLatStart.BackColor = System.Drawing.SystemColors.Window
		Me.txtLatStart.CausesValidation = True
		Me.txtLatStart.Enabled = True
		Me.txtLatStart.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLatStart.HideSelection = True
		Me.txtLatStart.ReadOnly = False
		Me.txtLatStart.MaxLength = 0
		Me.txtLatStart.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLatStart.MultiLine = False
		Me.txtLatStart.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLatStart.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.txtLatStart.TabStop = True
		Me.txtLatStart.Visible = True
		Me.txtLatStart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtLatStart.Name = "txtLatStart"
		Me.lblResult.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblResult.Size = New System.Drawing.Size(264, 16)
		Me.lblResult.Location = New System.Drawing.Point(88, 128)
		Me.lblResult.TabIndex = 12
		Me.lblResult.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblResult.BackColor = System.Drawing.SystemColors.Control
		Me.lblResult.Enabled = True
		Me.lblResult.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblResult.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblResult.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblResult.UseMnemonic = True
		Me.lblResult.Visible = True
		Me.lblResult.AutoSize = True
		Me.lblResult.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblResult.Name = "lblResult"
		Me.lblPointB.Text = "Point B (Phoenix)"
		Me.lblPointB.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPointB.Size = New System.Drawing.Size(107, 16)
		Me.lblPointB.Location = New System.Drawing.Point(16, 72)
		Me.lblPointB.TabIndex = 11
		Me.lblPointB.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblPointB.BackColor = System.Drawing.SystemColors.Control
		Me.lblPointB.Enabled = True
		Me.lblPointB.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPointB.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPointB.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPointB.UseMnemonic = True
		Me.lblPointB.Visible = True
		Me.lblPointB.AutoSize = True
		Me.lblPointB.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblPointB.Name = "lblPointB"
		Me.lblPointA.Text = "Point A (Los Angeles)"
		Me.lblPointA.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPointA.Size = New System.Drawing.Size(134, 16)
		Me.lblPointA.Location = New System.Drawing.Point(16, 8)
		Me.lblPointA.TabIndex = 10
		Me.lblPointA.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblPointA.BackColor = System.Drawing.SystemColors.Control
		Me.lblPointA.Enabled = True
		Me.lblPointA.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPointA.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPointA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPointA.UseMnemonic = True
		Me.lblPointA.Visible = True
		Me.lblPointA.AutoSize = True
		Me.lblPointA.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblPointA.Name = "lblPointA"
		Me.lblDistance.Text = "Distance:"
		Me.lblDistance.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDistance.Size = New System.Drawing.Size(56, 16)
		Me.lblDistance.Location = New System.Drawing.Point(16, 128)
		Me.lblDistance.TabIndex = 9
		Me.lblDistance.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblDistance.BackColor = System.Drawing.SystemColors.Control
		Me.lblDistance.Enabled = True
		Me.lblDistance.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDistance.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDistance.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDistance.UseMnemonic = True
		Me.lblDistance.Visible = True
		Me.lblDistance.AutoSize = True
		Me.lblDistance.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblDistance.Name = "lblDistance"
		Me.lblLonEnd.Text = "Longitude"
		Me.lblLonEnd.Size = New System.Drawing.Size(47, 13)
		Me.lblLonEnd.Location = New System.Drawing.Point(192, 96)
		Me.lblLonEnd.TabIndex = 8
		Me.lblLonEnd.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblLonEnd.BackColor = System.Drawing.SystemColors.Control
		Me.lblLonEnd.Enabled = True
		Me.lblLonEnd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLonEnd.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLonEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLonEnd.UseMnemonic = True
		Me.lblLonEnd.Visible = True
		Me.lblLonEnd.AutoSize = True
		Me.lblLonEnd.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblLonEnd.Name = "lblLonEnd"
		Me.lblLatEnd.Text = "Latitude"
		Me.lblLatEnd.Size = New System.Drawing.Size(38, 13)
		Me.lblLatEnd.Location = New System.Drawing.Point(40, 96)
		Me.lblLatEnd.TabIndex = 7
		Me.lblLatEnd.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblLatEnd.BackColor = System.Drawing.SystemColors.Control
		Me.lblLatEnd.Enabled = True
		Me.lblLatEnd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLatEnd.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLatEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLatEnd.UseMnemonic = True
		Me.lblLatEnd.Visible = True
		Me.lblLatEnd.AutoSize = True
		Me.lblLatEnd.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblLatEnd.Name = "lblLatEnd"
		Me.lblLonStart.Text = "Longitude"
		Me.lblLonStart.Size = New System.Drawing.Size(47, 13)
		Me.lblLonStart.Location = New System.Drawing.Point(192, 32)
		Me.lblLonStart.TabIndex = 6
		Me.lblLonStart.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblLonStart.BackColor = System.Drawing.SystemColors.Control
		Me.lblLonStart.Enabled = True
		Me.lblLonStart.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLonStart.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLonStart.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLonStart.UseMnemonic = True
		Me.lblLonStart.Visible = True
		Me.lblLonStart.AutoSize = True
		Me.lblLonStart.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblLonStart.Name = "lblLonStart"
		Me.lblLatStart.Text = "Latitude"
		Me.lblLatStart.Size = New System.Drawing.Size(38, 13)
		Me.lblLatStart.Location = New System.Drawing.Point(40, 32)
		Me.lblLatStart.TabIndex = 5
		Me.lblLatStart.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblLatStart.BackColor = System.Drawing.SystemColors.Control
		Me.lblLatStart.Enabled = True
		Me.lblLatStart.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLatStart.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLatStart.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLatStart.UseMnemonic = True
		Me.lblLatStart.Visible = True
		Me.lblLatStart.AutoSize = True
		Me.lblLatStart.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblLatStart.Name = "lblLatStart"
		Me.Controls.Add(btnCalculate)
		Me.Controls.Add(txtLatEnd)
		Me.Controls.Add(txtLonStart)
		Me.Controls.Add(txtLonEnd)
		Me.Controls.Add(txtLatStart)
		Me.Controls.Add(lblResult)
		Me.Controls.Add(lblPointB)
		Me.Controls.Add(lblPointA)
		Me.Controls.Add(lblDistance)
		Me.Controls.Add(lblLonEnd)
		Me.Controls.Add(lblLatEnd)
		Me.Controls.Add(lblLonStart)
		Me.Controls.Add(lblLatStart)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
