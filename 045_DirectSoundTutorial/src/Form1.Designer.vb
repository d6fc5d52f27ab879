<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnSelFile = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtFileSelected = New System.Windows.Forms.TextBox
        Me.btnStop = New System.Windows.Forms.Button
        Me.btnPlay = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.ofd = New System.Windows.Forms.OpenFileDialog
        Me.btnPause = New System.Windows.Forms.Button
        Me.chkLoop = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'btnSelFile
        '
        Me.btnSelFile.Location = New System.Drawing.Point(339, 43)
        Me.btnSelFile.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.btnSelFile.Name = "btnSelFile"
        Me.btnSelFile.Size = New System.Drawing.Size(31, 23)
        Me.btnSelFile.TabIndex = 0
        Me.btnSelFile.Text = "..."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 46)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 14)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "File Selected:"
        '
        'txtFileSelected
        '
        Me.txtFileSelected.Location = New System.Drawing.Point(84, 46)
        Me.txtFileSelected.Name = "txtFileSelected"
        Me.txtFileSelected.Size = New System.Drawing.Size(248, 20)
        Me.txtFileSelected.TabIndex = 2
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(191, 231)
        Me.btnStop.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.TabIndex = 3
        Me.btnStop.Text = "Stop"
        '
        'btnPlay
        '
        Me.btnPlay.Location = New System.Drawing.Point(20, 231)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.TabIndex = 4
        Me.btnPlay.Text = "Play"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(273, 231)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Close"
        '
        'ofd
        '
        Me.ofd.Filter = "Sound Files (*.wav)|*.wav"
        '
        'btnPause
        '
        Me.btnPause.Location = New System.Drawing.Point(109, 231)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.TabIndex = 6
        Me.btnPause.Text = "Pause"
        '
        'chkLoop
        '
        Me.chkLoop.AutoSize = True
        Me.chkLoop.Location = New System.Drawing.Point(18, 84)
        Me.chkLoop.Name = "chkLoop"
        Me.chkLoop.Size = New System.Drawing.Size(46, 17)
        Me.chkLoop.TabIndex = 7
        Me.chkLoop.Text = "Loop"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(382, 266)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkLoop)
        Me.Controls.Add(Me.btnPause)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnPlay)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.txtFileSelected)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSelFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Form1"
        Me.Text = "DirectSound Tutorial 1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSelFile As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFileSelected As System.Windows.Forms.TextBox
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnPause As System.Windows.Forms.Button
    Friend WithEvents chkLoop As System.Windows.Forms.CheckBox

End Class
