Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents BPlay As System.Windows.Forms.Button
    Friend WithEvents BStop As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ChangeListener As System.Windows.Forms.CheckBox
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BPlay = New System.Windows.Forms.Button()
        Me.BStop = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.ChangeListener = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BPlay
        '
        Me.BPlay.Location = New System.Drawing.Point(16, 16)
        Me.BPlay.Name = "BPlay"
        Me.BPlay.Size = New System.Drawing.Size(88, 40)
        Me.BPlay.TabIndex = 0
        Me.BPlay.Text = "Play"
        '
        'BStop
        '
        Me.BStop.Location = New System.Drawing.Point(136, 16)
        Me.BStop.Name = "BStop"
        Me.BStop.Size = New System.Drawing.Size(88, 40)
        Me.BStop.TabIndex = 2
        Me.BStop.Text = "Stop"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(232, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(200, 200)
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(8, 72)
        Me.TrackBar1.Maximum = 100
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(216, 45)
        Me.TrackBar1.TabIndex = 7
        Me.TrackBar1.TickFrequency = 10
        Me.TrackBar1.Value = 7
        '
        'ChangeListener
        '
        Me.ChangeListener.Appearance = System.Windows.Forms.Appearance.Button
        Me.ChangeListener.Location = New System.Drawing.Point(21, 173)
        Me.ChangeListener.Name = "ChangeListener"
        Me.ChangeListener.Size = New System.Drawing.Size(193, 37)
        Me.ChangeListener.TabIndex = 8
        Me.ChangeListener.Text = "Change Listener Position"
        Me.ChangeListener.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChangeListener.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(442, 226)
        Me.Controls.Add(Me.ChangeListener)
        Me.Controls.Add(Me.TrackBar1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.BStop)
        Me.Controls.Add(Me.BPlay)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Suono 3D by Demo Author"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
