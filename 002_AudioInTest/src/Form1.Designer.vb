<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
    Public WithEvents Pictbox As System.Windows.Forms.PictureBox
	'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Pictbox = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'Form1
        '
        Me.Text = "AudioInDLL - Tester"
        Me.ClientSize = New System.Drawing.Size(415, 336)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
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
        'Pictbox
        '
        Me.Pictbox.Size = New System.Drawing.Size(405, 325)
        Me.Pictbox.Location = New System.Drawing.Point(4, 6)
        Me.Pictbox.TabIndex = 0
        Me.Pictbox.Dock = System.Windows.Forms.DockStyle.None
        Me.Pictbox.BackColor = System.Drawing.SystemColors.Control
        Me.Pictbox.CausesValidation = True
        Me.Pictbox.Enabled = True
        Me.Pictbox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Pictbox.Cursor = System.Windows.Forms.Cursors.Default
        Me.Pictbox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Pictbox.TabStop = True
        Me.Pictbox.Visible = True
        Me.Pictbox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Pictbox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pictbox.Name = "Pictbox"
        Me.Controls.Add(Pictbox)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region 
End Class
