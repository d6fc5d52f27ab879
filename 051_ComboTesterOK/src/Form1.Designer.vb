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
        Me.ComboBox1 = New CustomControlsLib.MyComboBox()
        Me.GroupBox_VideoInDevice = New System.Windows.Forms.GroupBox()
        Me.GroupBox_VideoInDevice.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboBox1
        '
        Me.ComboBox1.ArrowButtonColor = System.Drawing.Color.Transparent
        Me.ComboBox1.ArrowColor = System.Drawing.Color.DarkGray
        Me.ComboBox1.BackColor = System.Drawing.Color.FloralWhite
        Me.ComboBox1.BackColor_Focused = System.Drawing.Color.FloralWhite
        Me.ComboBox1.BackColor_Over = System.Drawing.Color.Moccasin
        Me.ComboBox1.BorderColor = System.Drawing.Color.DarkGray
        Me.ComboBox1.BorderSize = 1
        Me.ComboBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBox1.DropDown_BackColor = System.Drawing.Color.Cornsilk
        Me.ComboBox1.DropDown_BackSelected = System.Drawing.Color.Moccasin
        Me.ComboBox1.DropDown_BorderColor = System.Drawing.Color.Cornsilk
        Me.ComboBox1.DropDown_ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox1.DropDown_ForeSelected = System.Drawing.SystemColors.WindowText
        Me.ComboBox1.DropDownHeight = 318
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.DropDownWidth = 280
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.ForeColor = System.Drawing.Color.Black
        Me.ComboBox1.IntegralHeight = False
        Me.ComboBox1.Items.AddRange(New Object() {"Auto"})
        Me.ComboBox1.Location = New System.Drawing.Point(12, 23)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.ShadowColor = System.Drawing.Color.LightGray
        Me.ComboBox1.Size = New System.Drawing.Size(180, 22)
        Me.ComboBox1.TabIndex = 32
        Me.ComboBox1.TextPosition = 4
        '
        'GroupBox_VideoInDevice
        '
        Me.GroupBox_VideoInDevice.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox_VideoInDevice.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.GroupBox_VideoInDevice.Controls.Add(Me.ComboBox1)
        Me.GroupBox_VideoInDevice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_VideoInDevice.ForeColor = System.Drawing.Color.DarkBlue
        Me.GroupBox_VideoInDevice.Location = New System.Drawing.Point(4, 12)
        Me.GroupBox_VideoInDevice.Name = "GroupBox_VideoInDevice"
        Me.GroupBox_VideoInDevice.Size = New System.Drawing.Size(317, 110)
        Me.GroupBox_VideoInDevice.TabIndex = 70
        Me.GroupBox_VideoInDevice.TabStop = False
        Me.GroupBox_VideoInDevice.Text = "GroupBox"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(333, 185)
        Me.Controls.Add(Me.GroupBox_VideoInDevice)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1024, 560)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Combo Tester OK"
        Me.GroupBox_VideoInDevice.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ComboBox1 As CustomControlsLib.MyComboBox
    Friend WithEvents GroupBox_VideoInDevice As System.Windows.Forms.GroupBox

End Class
