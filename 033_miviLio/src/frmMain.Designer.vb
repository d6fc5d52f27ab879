<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuStart As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuStop As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuStep As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuReverse As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuReset As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuActions As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuAllowMouse As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuRotateX As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuRotateY As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuRotateZ As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFaces As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuAngle As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuPoint As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSpeed As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSep02 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuSlower As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFaster As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuShade As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuPainter As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuBackFace As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuProjection As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSep01 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuAll As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuNone As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuRendering As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuWebSite As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents txtFaces As System.Windows.Forms.TextBox
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
		Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuActions = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuStart = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuStop = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuStep = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuReverse = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuReset = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuAllowMouse = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuRotateX = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuRotateY = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuRotateZ = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuFaces = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuAngle = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuPoint = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuSpeed = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuSep02 = New System.Windows.Forms.ToolStripSeparator()
		Me.mnuSlower = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuFaster = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuRendering = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuShade = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuPainter = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuBackFace = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuProjection = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuSep01 = New System.Windows.Forms.ToolStripSeparator()
		Me.mnuAll = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuNone = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuWebSite = New System.Windows.Forms.ToolStripMenuItem()
		Me.txtFaces = New System.Windows.Forms.TextBox()
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.PictureBox1 = New System.Windows.Forms.PictureBox()
		Me.MainMenu1.SuspendLayout()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuActions, Me.mnuOptions, Me.mnuRendering, Me.mnuHelp})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Size = New System.Drawing.Size(283, 24)
		Me.MainMenu1.TabIndex = 2
		'
		'mnuFile
		'
		Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExit})
		Me.mnuFile.Name = "mnuFile"
		Me.mnuFile.Size = New System.Drawing.Size(37, 20)
		Me.mnuFile.Text = "&File"
		'
		'mnuExit
		'
		Me.mnuExit.Name = "mnuExit"
		Me.mnuExit.Size = New System.Drawing.Size(152, 22)
		Me.mnuExit.Text = "E&xit"
		'
		'mnuActions
		'
		Me.mnuActions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStart, Me.mnuStop, Me.mnuStep, Me.mnuReverse, Me.mnuReset})
		Me.mnuActions.Name = "mnuActions"
		Me.mnuActions.Size = New System.Drawing.Size(59, 20)
		Me.mnuActions.Text = "&Actions"
		'
		'mnuStart
		'
		Me.mnuStart.Name = "mnuStart"
		Me.mnuStart.Size = New System.Drawing.Size(114, 22)
		Me.mnuStart.Text = "Start"
		'
		'mnuStop
		'
		Me.mnuStop.Name = "mnuStop"
		Me.mnuStop.Size = New System.Drawing.Size(114, 22)
		Me.mnuStop.Text = "Stop"
		'
		'mnuStep
		'
		Me.mnuStep.Name = "mnuStep"
		Me.mnuStep.Size = New System.Drawing.Size(114, 22)
		Me.mnuStep.Text = "Step"
		'
		'mnuReverse
		'
		Me.mnuReverse.Name = "mnuReverse"
		Me.mnuReverse.Size = New System.Drawing.Size(114, 22)
		Me.mnuReverse.Text = "Reverse"
		'
		'mnuReset
		'
		Me.mnuReset.Name = "mnuReset"
		Me.mnuReset.Size = New System.Drawing.Size(114, 22)
		Me.mnuReset.Text = "Reset"
		'
		'mnuOptions
		'
		Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAllowMouse, Me.mnuRotateX, Me.mnuRotateY, Me.mnuRotateZ, Me.mnuFaces, Me.mnuAngle, Me.mnuPoint, Me.mnuSpeed, Me.mnuSep02, Me.mnuSlower, Me.mnuFaster})
		Me.mnuOptions.Name = "mnuOptions"
		Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
		Me.mnuOptions.Text = "&Options"
		'
		'mnuAllowMouse
		'
		Me.mnuAllowMouse.Name = "mnuAllowMouse"
		Me.mnuAllowMouse.Size = New System.Drawing.Size(207, 22)
		Me.mnuAllowMouse.Text = "Allow Rotation by Mouse"
		'
		'mnuRotateX
		'
		Me.mnuRotateX.Checked = True
		Me.mnuRotateX.CheckState = System.Windows.Forms.CheckState.Checked
		Me.mnuRotateX.Name = "mnuRotateX"
		Me.mnuRotateX.Size = New System.Drawing.Size(207, 22)
		Me.mnuRotateX.Text = "Rotate about X Axis"
		'
		'mnuRotateY
		'
		Me.mnuRotateY.Checked = True
		Me.mnuRotateY.CheckState = System.Windows.Forms.CheckState.Checked
		Me.mnuRotateY.Name = "mnuRotateY"
		Me.mnuRotateY.Size = New System.Drawing.Size(207, 22)
		Me.mnuRotateY.Text = "Rotate about Y Axis"
		'
		'mnuRotateZ
		'
		Me.mnuRotateZ.Checked = True
		Me.mnuRotateZ.CheckState = System.Windows.Forms.CheckState.Checked
		Me.mnuRotateZ.Name = "mnuRotateZ"
		Me.mnuRotateZ.Size = New System.Drawing.Size(207, 22)
		Me.mnuRotateZ.Text = "Rotate about Z Axis"
		'
		'mnuFaces
		'
		Me.mnuFaces.Name = "mnuFaces"
		Me.mnuFaces.Size = New System.Drawing.Size(207, 22)
		Me.mnuFaces.Text = "List Visible Faces"
		'
		'mnuAngle
		'
		Me.mnuAngle.Name = "mnuAngle"
		Me.mnuAngle.Size = New System.Drawing.Size(207, 22)
		Me.mnuAngle.Text = "Angle of Rotation (.05)"
		'
		'mnuPoint
		'
		Me.mnuPoint.Name = "mnuPoint"
		Me.mnuPoint.Size = New System.Drawing.Size(207, 22)
		Me.mnuPoint.Text = "Point of View (5000)"
		'
		'mnuSpeed
		'
		Me.mnuSpeed.Name = "mnuSpeed"
		Me.mnuSpeed.Size = New System.Drawing.Size(207, 22)
		Me.mnuSpeed.Text = "Rotation Interval (50)"
		'
		'mnuSep02
		'
		Me.mnuSep02.Name = "mnuSep02"
		Me.mnuSep02.Size = New System.Drawing.Size(204, 6)
		'
		'mnuSlower
		'
		Me.mnuSlower.Name = "mnuSlower"
		Me.mnuSlower.Size = New System.Drawing.Size(207, 22)
		Me.mnuSlower.Text = "Slower"
		'
		'mnuFaster
		'
		Me.mnuFaster.Name = "mnuFaster"
		Me.mnuFaster.Size = New System.Drawing.Size(207, 22)
		Me.mnuFaster.Text = "Faster"
		'
		'mnuRendering
		'
		Me.mnuRendering.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShade, Me.mnuPainter, Me.mnuBackFace, Me.mnuProjection, Me.mnuSep01, Me.mnuAll, Me.mnuNone})
		Me.mnuRendering.Name = "mnuRendering"
		Me.mnuRendering.Size = New System.Drawing.Size(73, 20)
		Me.mnuRendering.Text = "&Rendering"
		'
		'mnuShade
		'
		Me.mnuShade.CheckOnClick = True
		Me.mnuShade.Name = "mnuShade"
		Me.mnuShade.Size = New System.Drawing.Size(176, 22)
		Me.mnuShade.Text = "Shade"
		'
		'mnuPainter
		'
		Me.mnuPainter.CheckOnClick = True
		Me.mnuPainter.Name = "mnuPainter"
		Me.mnuPainter.Size = New System.Drawing.Size(176, 22)
		Me.mnuPainter.Text = "Painter's Algorithm"
		'
		'mnuBackFace
		'
		Me.mnuBackFace.CheckOnClick = True
		Me.mnuBackFace.Name = "mnuBackFace"
		Me.mnuBackFace.Size = New System.Drawing.Size(176, 22)
		Me.mnuBackFace.Text = "Backface Culling"
		'
		'mnuProjection
		'
		Me.mnuProjection.CheckOnClick = True
		Me.mnuProjection.Name = "mnuProjection"
		Me.mnuProjection.Size = New System.Drawing.Size(176, 22)
		Me.mnuProjection.Text = "Projection"
		'
		'mnuSep01
		'
		Me.mnuSep01.Name = "mnuSep01"
		Me.mnuSep01.Size = New System.Drawing.Size(173, 6)
		'
		'mnuAll
		'
		Me.mnuAll.Name = "mnuAll"
		Me.mnuAll.Size = New System.Drawing.Size(176, 22)
		Me.mnuAll.Text = "All"
		'
		'mnuNone
		'
		Me.mnuNone.Name = "mnuNone"
		Me.mnuNone.Size = New System.Drawing.Size(176, 22)
		Me.mnuNone.Text = "None"
		'
		'mnuHelp
		'
		Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWebSite})
		Me.mnuHelp.Name = "mnuHelp"
		Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
		Me.mnuHelp.Text = "&Help"
		'
		'mnuWebSite
		'
		Me.mnuWebSite.Name = "mnuWebSite"
		Me.mnuWebSite.Size = New System.Drawing.Size(120, 22)
		Me.mnuWebSite.Text = "Web Site"
		'
		'txtFaces
		'
		Me.txtFaces.AcceptsReturn = True
		Me.txtFaces.BackColor = System.Drawing.SystemColors.Window
		Me.txtFaces.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFaces.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFaces.Location = New System.Drawing.Point(9, 31)
		Me.txtFaces.MaxLength = 0
		Me.txtFaces.Name = "txtFaces"
		Me.txtFaces.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFaces.Size = New System.Drawing.Size(136, 20)
		Me.txtFaces.TabIndex = 1
		Me.txtFaces.Text = "0"
		Me.txtFaces.Visible = False
		'
		'Timer1
		'
		Me.Timer1.Enabled = True
		Me.Timer1.Interval = 25
		'
		'PictureBox1
		'
		Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.PictureBox1.Location = New System.Drawing.Point(4, 27)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(278, 300)
		Me.PictureBox1.TabIndex = 3
		Me.PictureBox1.TabStop = False
		'
		'frmMain
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(283, 328)
		Me.Controls.Add(Me.txtFaces)
		Me.Controls.Add(Me.MainMenu1)
		Me.Controls.Add(Me.PictureBox1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(283, 304)
		Me.Name = "frmMain"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "3D Cube Rotation"
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
#End Region
End Class
