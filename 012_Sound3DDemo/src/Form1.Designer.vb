<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.trkHeight = New System.Windows.Forms.TrackBar
        Me.label3 = New System.Windows.Forms.Label
        Me.lblSoundPos = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbl_ListenerPos = New System.Windows.Forms.Label
        Me.trk_ListenerDirection = New System.Windows.Forms.TrackBar
        Me.Label4 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        CType(Me.trkHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trk_ListenerDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'trkHeight
        '
        Me.trkHeight.Location = New System.Drawing.Point(344, 165)
        Me.trkHeight.Maximum = 50
        Me.trkHeight.Minimum = -50
        Me.trkHeight.Name = "trkHeight"
        Me.trkHeight.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.trkHeight.Size = New System.Drawing.Size(45, 154)
        Me.trkHeight.TabIndex = 13
        Me.trkHeight.TickFrequency = 10
        Me.trkHeight.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(341, 115)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(46, 47)
        Me.label3.TabIndex = 12
        Me.label3.Text = "Sound" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "source" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "height"
        Me.label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSoundPos
        '
        Me.lblSoundPos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSoundPos.Location = New System.Drawing.Point(344, 25)
        Me.lblSoundPos.Name = "lblSoundPos"
        Me.lblSoundPos.Size = New System.Drawing.Size(104, 16)
        Me.lblSoundPos.TabIndex = 10
        Me.lblSoundPos.Text = "10, 10, 0"
        Me.lblSoundPos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(341, 9)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(78, 13)
        Me.label2.TabIndex = 9
        Me.label2.Text = "Sound Position"
        Me.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(341, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Listener Position"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_ListenerPos
        '
        Me.lbl_ListenerPos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_ListenerPos.Location = New System.Drawing.Point(344, 72)
        Me.lbl_ListenerPos.Name = "lbl_ListenerPos"
        Me.lbl_ListenerPos.Size = New System.Drawing.Size(104, 16)
        Me.lbl_ListenerPos.TabIndex = 17
        Me.lbl_ListenerPos.Text = "10, 10, 0"
        Me.lbl_ListenerPos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'trk_ListenerDirection
        '
        Me.trk_ListenerDirection.LargeChange = 15
        Me.trk_ListenerDirection.Location = New System.Drawing.Point(403, 165)
        Me.trk_ListenerDirection.Maximum = 180
        Me.trk_ListenerDirection.Minimum = -180
        Me.trk_ListenerDirection.Name = "trk_ListenerDirection"
        Me.trk_ListenerDirection.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.trk_ListenerDirection.Size = New System.Drawing.Size(45, 154)
        Me.trk_ListenerDirection.TabIndex = 18
        Me.trk_ListenerDirection.TickFrequency = 30
        Me.trk_ListenerDirection.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(397, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 47)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Listener" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "direction"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.LightGray
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(5, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(328, 323)
        Me.PictureBox1.TabIndex = 20
        Me.PictureBox1.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 331)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.trk_ListenerDirection)
        Me.Controls.Add(Me.lbl_ListenerPos)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.trkHeight)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.lblSoundPos)
        Me.Controls.Add(Me.label2)
        Me.DoubleBuffered = True
        Me.Name = "Form1"
        Me.Text = "Sound3D Demo"
        CType(Me.trkHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trk_ListenerDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents trkHeight As System.Windows.Forms.TrackBar
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents lblSoundPos As System.Windows.Forms.Label
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents lbl_ListenerPos As System.Windows.Forms.Label
    Private WithEvents trk_ListenerDirection As System.Windows.Forms.TrackBar
    Private WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

End Class
