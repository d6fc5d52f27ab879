<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents MyComboBox1 As CustomControlsLib.MyComboBox
    Friend WithEvents MyComboBox2 As CustomControlsLib.MyComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents MyComboBox3 As CustomControlsLib.MyComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents MyComboBox4 As CustomControlsLib.MyComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents MyComboBox5 As CustomControlsLib.MyComboBox
    Friend WithEvents MyComboBox6 As CustomControlsLib.MyComboBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.MyComboBox1 = New CustomControlsLib.MyComboBox
        Me.MyComboBox3 = New CustomControlsLib.MyComboBox
        Me.MyComboBox2 = New CustomControlsLib.MyComboBox
        Me.MyComboBox4 = New CustomControlsLib.MyComboBox
        Me.MyComboBox5 = New CustomControlsLib.MyComboBox
        Me.MyComboBox6 = New CustomControlsLib.MyComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.Color.MidnightBlue
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Font = New System.Drawing.Font("Comic Sans MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.ForeColor = System.Drawing.Color.Gold
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.ComboBox1.Location = New System.Drawing.Point(32, 173)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(176, 31)
        Me.ComboBox1.TabIndex = 7
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.Color.MidnightBlue
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Font = New System.Drawing.Font("Comic Sans MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox2.ForeColor = System.Drawing.Color.Gold
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.ComboBox2.Location = New System.Drawing.Point(32, 210)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(176, 31)
        Me.ComboBox2.TabIndex = 9
        '
        'ComboBox3
        '
        Me.ComboBox3.BackColor = System.Drawing.Color.MidnightBlue
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox3.ForeColor = System.Drawing.Color.Gold
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.ComboBox3.Location = New System.Drawing.Point(32, 249)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(176, 21)
        Me.ComboBox3.TabIndex = 11
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(522, 347)
        Me.TabControl1.TabIndex = 12
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.MidnightBlue
        Me.TabPage1.Controls.Add(Me.MyComboBox1)
        Me.TabPage1.Controls.Add(Me.ComboBox3)
        Me.TabPage1.Controls.Add(Me.ComboBox1)
        Me.TabPage1.Controls.Add(Me.MyComboBox3)
        Me.TabPage1.Controls.Add(Me.MyComboBox2)
        Me.TabPage1.Controls.Add(Me.ComboBox2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(514, 321)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.MidnightBlue
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(514, 321)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        '
        'ComboBox4
        '
        Me.ComboBox4.BackColor = System.Drawing.Color.MidnightBlue
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox4.ForeColor = System.Drawing.Color.Gold
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.ComboBox4.Location = New System.Drawing.Point(28, 226)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(176, 21)
        Me.ComboBox4.TabIndex = 17
        '
        'ComboBox5
        '
        Me.ComboBox5.BackColor = System.Drawing.Color.MidnightBlue
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.Font = New System.Drawing.Font("Comic Sans MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox5.ForeColor = System.Drawing.Color.Gold
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.ComboBox5.Location = New System.Drawing.Point(28, 150)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(176, 31)
        Me.ComboBox5.TabIndex = 13
        '
        'ComboBox6
        '
        Me.ComboBox6.BackColor = System.Drawing.Color.MidnightBlue
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.Font = New System.Drawing.Font("Comic Sans MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox6.ForeColor = System.Drawing.Color.Gold
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.ComboBox6.Location = New System.Drawing.Point(28, 187)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(176, 31)
        Me.ComboBox6.TabIndex = 15
        '
        'MyComboBox1
        '
        Me.MyComboBox1.ArrowButtonColor = System.Drawing.Color.Blue
        Me.MyComboBox1.ArrowColor = System.Drawing.Color.Gold
        Me.MyComboBox1.BackColor = System.Drawing.Color.MidnightBlue
        Me.MyComboBox1.BackColor_Focused = System.Drawing.Color.Blue
        Me.MyComboBox1.BorderColor = System.Drawing.Color.LawnGreen
        Me.MyComboBox1.BorderSize = 1
        Me.MyComboBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.MyComboBox1.DropDown_BackColor = System.Drawing.Color.Blue
        Me.MyComboBox1.DropDown_BackSelected = System.Drawing.Color.RoyalBlue
        Me.MyComboBox1.DropDown_ForeColor = System.Drawing.Color.Yellow
        Me.MyComboBox1.DropDown_ForeSelected = System.Drawing.Color.GreenYellow
        Me.MyComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox1.DropDownWidth = 276
        Me.MyComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MyComboBox1.Font = New System.Drawing.Font("Comic Sans MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyComboBox1.ForeColor = System.Drawing.Color.Gold
        Me.MyComboBox1.IntegralHeight = False
        Me.MyComboBox1.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.MyComboBox1.Location = New System.Drawing.Point(32, 42)
        Me.MyComboBox1.Name = "MyComboBox1"
        Me.MyComboBox1.Size = New System.Drawing.Size(176, 31)
        Me.MyComboBox1.TabIndex = 4
        Me.MyComboBox1.TabStop = False
        '
        'MyComboBox3
        '
        Me.MyComboBox3.ArrowButtonColor = System.Drawing.Color.LightSteelBlue
        Me.MyComboBox3.ArrowColor = System.Drawing.SystemColors.WindowText
        Me.MyComboBox3.BackColor = System.Drawing.Color.MidnightBlue
        Me.MyComboBox3.BackColor_Focused = System.Drawing.Color.Blue
        Me.MyComboBox3.BorderColor = System.Drawing.Color.GreenYellow
        Me.MyComboBox3.BorderSize = 1
        Me.MyComboBox3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.MyComboBox3.DropDown_BackColor = System.Drawing.Color.Blue
        Me.MyComboBox3.DropDown_BackSelected = System.Drawing.Color.RoyalBlue
        Me.MyComboBox3.DropDown_ForeColor = System.Drawing.Color.Yellow
        Me.MyComboBox3.DropDown_ForeSelected = System.Drawing.Color.GreenYellow
        Me.MyComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MyComboBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyComboBox3.ForeColor = System.Drawing.Color.Gold
        Me.MyComboBox3.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.MyComboBox3.Location = New System.Drawing.Point(32, 116)
        Me.MyComboBox3.Name = "MyComboBox3"
        Me.MyComboBox3.Size = New System.Drawing.Size(176, 21)
        Me.MyComboBox3.TabIndex = 10
        '
        'MyComboBox2
        '
        Me.MyComboBox2.ArrowButtonColor = System.Drawing.Color.LightSteelBlue
        Me.MyComboBox2.ArrowColor = System.Drawing.SystemColors.WindowText
        Me.MyComboBox2.BackColor = System.Drawing.Color.MidnightBlue
        Me.MyComboBox2.BackColor_Focused = System.Drawing.Color.Blue
        Me.MyComboBox2.BorderColor = System.Drawing.Color.YellowGreen
        Me.MyComboBox2.BorderSize = 3
        Me.MyComboBox2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.MyComboBox2.DropDown_BackColor = System.Drawing.Color.Blue
        Me.MyComboBox2.DropDown_BackSelected = System.Drawing.Color.RoyalBlue
        Me.MyComboBox2.DropDown_ForeColor = System.Drawing.Color.Yellow
        Me.MyComboBox2.DropDown_ForeSelected = System.Drawing.Color.GreenYellow
        Me.MyComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MyComboBox2.Font = New System.Drawing.Font("Comic Sans MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyComboBox2.ForeColor = System.Drawing.Color.Gold
        Me.MyComboBox2.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.MyComboBox2.Location = New System.Drawing.Point(32, 79)
        Me.MyComboBox2.Name = "MyComboBox2"
        Me.MyComboBox2.Size = New System.Drawing.Size(176, 31)
        Me.MyComboBox2.TabIndex = 8
        '
        'MyComboBox4
        '
        Me.MyComboBox4.ArrowButtonColor = System.Drawing.Color.Blue
        Me.MyComboBox4.ArrowColor = System.Drawing.Color.Gold
        Me.MyComboBox4.BackColor = System.Drawing.Color.MidnightBlue
        Me.MyComboBox4.BackColor_Focused = System.Drawing.Color.Blue
        Me.MyComboBox4.BorderColor = System.Drawing.Color.LawnGreen
        Me.MyComboBox4.BorderSize = 1
        Me.MyComboBox4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.MyComboBox4.DropDown_BackColor = System.Drawing.Color.Blue
        Me.MyComboBox4.DropDown_BackSelected = System.Drawing.Color.RoyalBlue
        Me.MyComboBox4.DropDown_ForeColor = System.Drawing.Color.Yellow
        Me.MyComboBox4.DropDown_ForeSelected = System.Drawing.Color.GreenYellow
        Me.MyComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox4.DropDownWidth = 276
        Me.MyComboBox4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MyComboBox4.Font = New System.Drawing.Font("Comic Sans MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyComboBox4.ForeColor = System.Drawing.Color.Gold
        Me.MyComboBox4.IntegralHeight = False
        Me.MyComboBox4.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.MyComboBox4.Location = New System.Drawing.Point(28, 19)
        Me.MyComboBox4.Name = "MyComboBox4"
        Me.MyComboBox4.Size = New System.Drawing.Size(176, 31)
        Me.MyComboBox4.TabIndex = 12
        Me.MyComboBox4.TabStop = False
        '
        'MyComboBox5
        '
        Me.MyComboBox5.ArrowButtonColor = System.Drawing.Color.LightSteelBlue
        Me.MyComboBox5.ArrowColor = System.Drawing.SystemColors.WindowText
        Me.MyComboBox5.BackColor = System.Drawing.Color.MidnightBlue
        Me.MyComboBox5.BackColor_Focused = System.Drawing.Color.Blue
        Me.MyComboBox5.BorderColor = System.Drawing.Color.GreenYellow
        Me.MyComboBox5.BorderSize = 1
        Me.MyComboBox5.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.MyComboBox5.DropDown_BackColor = System.Drawing.Color.Blue
        Me.MyComboBox5.DropDown_BackSelected = System.Drawing.Color.RoyalBlue
        Me.MyComboBox5.DropDown_ForeColor = System.Drawing.Color.Yellow
        Me.MyComboBox5.DropDown_ForeSelected = System.Drawing.Color.GreenYellow
        Me.MyComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MyComboBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyComboBox5.ForeColor = System.Drawing.Color.Gold
        Me.MyComboBox5.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.MyComboBox5.Location = New System.Drawing.Point(28, 93)
        Me.MyComboBox5.Name = "MyComboBox5"
        Me.MyComboBox5.Size = New System.Drawing.Size(176, 21)
        Me.MyComboBox5.TabIndex = 16
        '
        'MyComboBox6
        '
        Me.MyComboBox6.ArrowButtonColor = System.Drawing.Color.LightSteelBlue
        Me.MyComboBox6.ArrowColor = System.Drawing.SystemColors.WindowText
        Me.MyComboBox6.BackColor = System.Drawing.Color.MidnightBlue
        Me.MyComboBox6.BackColor_Focused = System.Drawing.Color.Blue
        Me.MyComboBox6.BorderColor = System.Drawing.Color.YellowGreen
        Me.MyComboBox6.BorderSize = 3
        Me.MyComboBox6.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.MyComboBox6.DropDown_BackColor = System.Drawing.Color.Blue
        Me.MyComboBox6.DropDown_BackSelected = System.Drawing.Color.RoyalBlue
        Me.MyComboBox6.DropDown_ForeColor = System.Drawing.Color.Yellow
        Me.MyComboBox6.DropDown_ForeSelected = System.Drawing.Color.GreenYellow
        Me.MyComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MyComboBox6.Font = New System.Drawing.Font("Comic Sans MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyComboBox6.ForeColor = System.Drawing.Color.Gold
        Me.MyComboBox6.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.MyComboBox6.Location = New System.Drawing.Point(28, 56)
        Me.MyComboBox6.Name = "MyComboBox6"
        Me.MyComboBox6.Size = New System.Drawing.Size(176, 31)
        Me.MyComboBox6.TabIndex = 14
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.MyComboBox4)
        Me.GroupBox1.Controls.Add(Me.ComboBox6)
        Me.GroupBox1.Controls.Add(Me.ComboBox4)
        Me.GroupBox1.Controls.Add(Me.MyComboBox6)
        Me.GroupBox1.Controls.Add(Me.ComboBox5)
        Me.GroupBox1.Controls.Add(Me.MyComboBox5)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 20)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(241, 295)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.MidnightBlue
        Me.ClientSize = New System.Drawing.Size(546, 384)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
