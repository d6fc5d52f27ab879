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
        Me.components = New System.ComponentModel.Container()
        Me.btn_WriteFile = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.txt_LowPass = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_HiPass = New System.Windows.Forms.TextBox()
        Me.cmb_NumLines = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_SampleFreq = New System.Windows.Forms.Label()
        Me.txt_SampleFreq = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btn_WriteFile
        '
        Me.btn_WriteFile.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_WriteFile.Location = New System.Drawing.Point(39, 150)
        Me.btn_WriteFile.Name = "btn_WriteFile"
        Me.btn_WriteFile.Size = New System.Drawing.Size(276, 31)
        Me.btn_WriteFile.TabIndex = 0
        Me.btn_WriteFile.Text = "Write file"
        Me.btn_WriteFile.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'txt_LowPass
        '
        Me.txt_LowPass.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_LowPass.Location = New System.Drawing.Point(206, 35)
        Me.txt_LowPass.Name = "txt_LowPass"
        Me.txt_LowPass.Size = New System.Drawing.Size(94, 22)
        Me.txt_LowPass.TabIndex = 1
        Me.txt_LowPass.Text = "30"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(184, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(151, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Low pass frequency (Hz)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(17, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Hi pass frequency (Hz)"
        '
        'txt_HiPass
        '
        Me.txt_HiPass.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_HiPass.Location = New System.Drawing.Point(43, 35)
        Me.txt_HiPass.Name = "txt_HiPass"
        Me.txt_HiPass.Size = New System.Drawing.Size(94, 22)
        Me.txt_HiPass.TabIndex = 3
        Me.txt_HiPass.Text = "0.2"
        '
        'cmb_NumLines
        '
        Me.cmb_NumLines.FormattingEnabled = True
        Me.cmb_NumLines.Items.AddRange(New Object() {"8", "16", "32", "64", "128", "256", "512", "1024", "2048", "4096", "8192", "16384"})
        Me.cmb_NumLines.Location = New System.Drawing.Point(206, 106)
        Me.cmb_NumLines.Name = "cmb_NumLines"
        Me.cmb_NumLines.Size = New System.Drawing.Size(95, 21)
        Me.cmb_NumLines.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(203, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Number of lines"
        '
        'lbl_SampleFreq
        '
        Me.lbl_SampleFreq.AutoSize = True
        Me.lbl_SampleFreq.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SampleFreq.Location = New System.Drawing.Point(17, 79)
        Me.lbl_SampleFreq.Name = "lbl_SampleFreq"
        Me.lbl_SampleFreq.Size = New System.Drawing.Size(140, 16)
        Me.lbl_SampleFreq.TabIndex = 8
        Me.lbl_SampleFreq.Text = "Sample frequency (Hz)"
        '
        'txt_SampleFreq
        '
        Me.txt_SampleFreq.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SampleFreq.Location = New System.Drawing.Point(39, 105)
        Me.txt_SampleFreq.Name = "txt_SampleFreq"
        Me.txt_SampleFreq.Size = New System.Drawing.Size(94, 22)
        Me.txt_SampleFreq.TabIndex = 7
        Me.txt_SampleFreq.Text = "500"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(347, 193)
        Me.Controls.Add(Me.lbl_SampleFreq)
        Me.Controls.Add(Me.txt_SampleFreq)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmb_NumLines)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_HiPass)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_LowPass)
        Me.Controls.Add(Me.btn_WriteFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Form1"
        Me.Opacity = 0R
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_WriteFile As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txt_LowPass As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_HiPass As System.Windows.Forms.TextBox
    Friend WithEvents cmb_NumLines As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_SampleFreq As System.Windows.Forms.Label
    Friend WithEvents txt_SampleFreq As System.Windows.Forms.TextBox

End Class
