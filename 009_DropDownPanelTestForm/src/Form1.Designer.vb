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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim TreeNode18 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node0")
        Dim TreeNode19 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node7")
        Dim TreeNode20 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node11")
        Dim TreeNode21 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node10", New System.Windows.Forms.TreeNode() {TreeNode20})
        Dim TreeNode22 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node8", New System.Windows.Forms.TreeNode() {TreeNode21})
        Dim TreeNode23 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node9")
        Dim TreeNode24 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node5", New System.Windows.Forms.TreeNode() {TreeNode19, TreeNode22, TreeNode23})
        Dim TreeNode25 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node6")
        Dim TreeNode26 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node1", New System.Windows.Forms.TreeNode() {TreeNode24, TreeNode25})
        Dim TreeNode27 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node2")
        Dim TreeNode28 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node12")
        Dim TreeNode29 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node13")
        Dim TreeNode30 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node3", New System.Windows.Forms.TreeNode() {TreeNode28, TreeNode29})
        Dim TreeNode31 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node4")
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.butResize = New System.Windows.Forms.Button()
        Me.DropDownPanel4 = New DropDownPanel.DropDownPanel()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.DropDownPanel11 = New DropDownPanel.DropDownPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.DropDownPanel10 = New DropDownPanel.DropDownPanel()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.DropDownPanel6 = New DropDownPanel.DropDownPanel()
        Me.DropDownPanel7 = New DropDownPanel.DropDownPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DropDownPanel8 = New DropDownPanel.DropDownPanel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.DropDownPanel9 = New DropDownPanel.DropDownPanel()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.DropDownPanel2 = New DropDownPanel.DropDownPanel()
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar()
        Me.DropDownPanel3 = New DropDownPanel.DropDownPanel()
        Me.butClear = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Jack = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Evolution = New System.Windows.Forms.PictureBox()
        Me.DropDownPanel5 = New DropDownPanel.DropDownPanel()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.DropDownPanel1 = New DropDownPanel.DropDownPanel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DropDownPanel4.SuspendLayout()
        Me.DropDownPanel11.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.DropDownPanel10.SuspendLayout()
        Me.DropDownPanel6.SuspendLayout()
        Me.DropDownPanel7.SuspendLayout()
        Me.DropDownPanel8.SuspendLayout()
        Me.DropDownPanel9.SuspendLayout()
        Me.DropDownPanel2.SuspendLayout()
        Me.DropDownPanel3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.Jack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.Evolution, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DropDownPanel5.SuspendLayout()
        Me.DropDownPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel1.Controls.Add(Me.DropDownPanel5)
        Me.Panel1.Controls.Add(Me.DropDownPanel1)
        Me.Panel1.Location = New System.Drawing.Point(15, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(316, 167)
        Me.Panel1.TabIndex = 16
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.DataGridView1.Location = New System.Drawing.Point(58, 281)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(350, 142)
        Me.DataGridView1.TabIndex = 22
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        '
        'butResize
        '
        Me.butResize.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butResize.Location = New System.Drawing.Point(441, 319)
        Me.butResize.Name = "butResize"
        Me.butResize.Size = New System.Drawing.Size(86, 68)
        Me.butResize.TabIndex = 26
        Me.butResize.Text = "Resize Anchored Test"
        Me.butResize.UseVisualStyleBackColor = True
        '
        'DropDownPanel4
        '
        Me.DropDownPanel4.AutoControlMargin = 10
        Me.DropDownPanel4.BackgroundImage = False
        Me.DropDownPanel4.BackgroundImageLayout = False
        Me.DropDownPanel4.BorderStyle = False
        Me.DropDownPanel4.ButtonShape = DropDownPanel.DropDownPanel.eButtonShape.CircularCorners
        Me.DropDownPanel4.Controls.Add(Me.RadioButton1)
        Me.DropDownPanel4.Controls.Add(Me.RadioButton2)
        Me.DropDownPanel4.Controls.Add(Me.RadioButton4)
        Me.DropDownPanel4.Controls.Add(Me.RadioButton3)
        Me.DropDownPanel4.Controls.Add(Me.RadioButton5)
        Me.DropDownPanel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DropDownPanel4.ForeColor = System.Drawing.Color.White
        Me.DropDownPanel4.GraphicAutoWidth = False
        Me.DropDownPanel4.GraphicBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel4.GraphicImage = Nothing
        Me.DropDownPanel4.GraphicWidth = 30
        Me.DropDownPanel4.HeaderWidth = 21
        Me.DropDownPanel4.IsOpen = False
        Me.DropDownPanel4.Location = New System.Drawing.Point(58, 255)
        Me.DropDownPanel4.Name = "DropDownPanel4"
        Me.DropDownPanel4.PanelBackColorA = System.Drawing.Color.Indigo
        Me.DropDownPanel4.PanelBackColorB = System.Drawing.Color.White
        Me.DropDownPanel4.PanelBorderColor = System.Drawing.Color.LightGray
        Me.DropDownPanel4.PanelGradientType = DropDownPanel.DropDownPanel.eGradientType.Solid
        Me.DropDownPanel4.PanelSize = New System.Drawing.Size(122, 180)
        Me.DropDownPanel4.PushPinState = DropDownPanel.DropDownPanel.ePushPinState.Show
        Me.DropDownPanel4.ShowPushPin = False
        Me.DropDownPanel4.Size = New System.Drawing.Size(21, 20)
        Me.DropDownPanel4.StartUpState = DropDownPanel.DropDownPanel.eStartUpState.Closed
        Me.DropDownPanel4.TabIndex = 20
        Me.DropDownPanel4.TextBoxBackColorA = System.Drawing.Color.White
        Me.DropDownPanel4.TextBoxBackColorB = System.Drawing.Color.White
        Me.DropDownPanel4.TextBoxBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel4.TextBoxCornerRadius = 9
        Me.DropDownPanel4.TextBoxGradientType = DropDownPanel.DropDownPanel.eGradientType.Solid
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton1.Location = New System.Drawing.Point(10, 29)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton1.TabIndex = 10
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "RadioButton1"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton2.Location = New System.Drawing.Point(10, 65)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton2.TabIndex = 11
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "RadioButton2"
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton4.Location = New System.Drawing.Point(10, 137)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton4.TabIndex = 13
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "RadioButton4"
        Me.RadioButton4.UseVisualStyleBackColor = False
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton3.Location = New System.Drawing.Point(10, 101)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton3.TabIndex = 12
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "RadioButton3"
        Me.RadioButton3.UseVisualStyleBackColor = False
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton5.Location = New System.Drawing.Point(10, 173)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton5.TabIndex = 14
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "RadioButton5"
        Me.RadioButton5.UseVisualStyleBackColor = False
        '
        'DropDownPanel11
        '
        Me.DropDownPanel11.AutoControlMargin = 1
        Me.DropDownPanel11.BackgroundImage = False
        Me.DropDownPanel11.BackgroundImageLayout = False
        Me.DropDownPanel11.BorderStyle = False
        Me.DropDownPanel11.ButtonShape = DropDownPanel.DropDownPanel.eButtonShape.SquareCorners
        Me.DropDownPanel11.Controls.Add(Me.Panel2)
        Me.DropDownPanel11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DropDownPanel11.ForeColor = System.Drawing.Color.Red
        Me.DropDownPanel11.GraphicAutoWidth = False
        Me.DropDownPanel11.GraphicBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel11.GraphicImage = Nothing
        Me.DropDownPanel11.GraphicWidth = 30
        Me.DropDownPanel11.HeaderWidth = 87
        Me.DropDownPanel11.IsOpen = False
        Me.DropDownPanel11.Location = New System.Drawing.Point(441, 214)
        Me.DropDownPanel11.Name = "DropDownPanel11"
        Me.DropDownPanel11.PanelBackColorA = System.Drawing.Color.White
        Me.DropDownPanel11.PanelBackColorB = System.Drawing.Color.White
        Me.DropDownPanel11.PanelBorderColor = System.Drawing.Color.Black
        Me.DropDownPanel11.PanelCornerRadius = 0
        Me.DropDownPanel11.PanelGradientType = DropDownPanel.DropDownPanel.eGradientType.Solid
        Me.DropDownPanel11.PanelSize = New System.Drawing.Size(87, 174)
        Me.DropDownPanel11.PushPinState = DropDownPanel.DropDownPanel.ePushPinState.Show
        Me.DropDownPanel11.ShowPushPin = True
        Me.DropDownPanel11.Size = New System.Drawing.Size(87, 20)
        Me.DropDownPanel11.StartUpState = DropDownPanel.DropDownPanel.eStartUpState.Closed
        Me.DropDownPanel11.TabIndex = 25
        Me.DropDownPanel11.TextBoxBackColorA = System.Drawing.Color.White
        Me.DropDownPanel11.TextBoxBackColorB = System.Drawing.Color.White
        Me.DropDownPanel11.TextBoxBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel11.TextBoxCornerRadius = 0
        Me.DropDownPanel11.TextBoxGradientType = DropDownPanel.DropDownPanel.eGradientType.Solid
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.BackColor = System.Drawing.Color.RoyalBlue
        Me.Panel2.Controls.Add(Me.Button10)
        Me.Panel2.Controls.Add(Me.Button9)
        Me.Panel2.Controls.Add(Me.Button8)
        Me.Panel2.Controls.Add(Me.Button7)
        Me.Panel2.Controls.Add(Me.Button6)
        Me.Panel2.Location = New System.Drawing.Point(1, 22)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(85, 171)
        Me.Panel2.TabIndex = 10
        '
        'Button10
        '
        Me.Button10.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.Location = New System.Drawing.Point(13, 207)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(42, 44)
        Me.Button10.TabIndex = 10
        Me.Button10.Text = "5"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.Location = New System.Drawing.Point(13, 157)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(42, 44)
        Me.Button9.TabIndex = 10
        Me.Button9.Text = "4"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.Location = New System.Drawing.Point(13, 107)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(42, 44)
        Me.Button8.TabIndex = 10
        Me.Button8.Text = "3"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Location = New System.Drawing.Point(13, 57)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(42, 44)
        Me.Button7.TabIndex = 10
        Me.Button7.Text = "2"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(13, 7)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(42, 44)
        Me.Button6.TabIndex = 10
        Me.Button6.Text = "1"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'DropDownPanel10
        '
        Me.DropDownPanel10.AutoControlMargin = 20
        Me.DropDownPanel10.BackColor = System.Drawing.Color.Transparent
        Me.DropDownPanel10.BackgroundImage = False
        Me.DropDownPanel10.BackgroundImageLayout = False
        Me.DropDownPanel10.BorderStyle = False
        Me.DropDownPanel10.ButtonShape = DropDownPanel.DropDownPanel.eButtonShape.CircularCorners
        Me.DropDownPanel10.Controls.Add(Me.RadioButton6)
        Me.DropDownPanel10.Controls.Add(Me.RadioButton8)
        Me.DropDownPanel10.Controls.Add(Me.RadioButton7)
        Me.DropDownPanel10.GraphicAutoWidth = False
        Me.DropDownPanel10.GraphicBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel10.GraphicImage = Nothing
        Me.DropDownPanel10.GraphicWidth = 30
        Me.DropDownPanel10.HeaderWidth = 185
        Me.DropDownPanel10.IsOpen = False
        Me.DropDownPanel10.Location = New System.Drawing.Point(348, 152)
        Me.DropDownPanel10.Name = "DropDownPanel10"
        Me.DropDownPanel10.PanelBackColorA = System.Drawing.Color.CornflowerBlue
        Me.DropDownPanel10.PanelBackColorB = System.Drawing.Color.AliceBlue
        Me.DropDownPanel10.PanelBorderColor = System.Drawing.Color.Black
        Me.DropDownPanel10.PanelCornerRadius = 10
        Me.DropDownPanel10.PanelGradientType = DropDownPanel.DropDownPanel.eGradientType.HorizontalCenter
        Me.DropDownPanel10.PanelSize = New System.Drawing.Size(114, 129)
        Me.DropDownPanel10.PushPinState = DropDownPanel.DropDownPanel.ePushPinState.Show
        Me.DropDownPanel10.ShowPushPin = False
        Me.DropDownPanel10.Size = New System.Drawing.Size(185, 20)
        Me.DropDownPanel10.StartUpState = DropDownPanel.DropDownPanel.eStartUpState.Open
        Me.DropDownPanel10.TabIndex = 24
        Me.DropDownPanel10.TextBoxBackColorA = System.Drawing.Color.MistyRose
        Me.DropDownPanel10.TextBoxBackColorB = System.Drawing.Color.White
        Me.DropDownPanel10.TextBoxBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel10.TextBoxGradientType = DropDownPanel.DropDownPanel.eGradientType.VerticalCenter
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton6.Checked = True
        Me.RadioButton6.Location = New System.Drawing.Point(20, 34)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton6.TabIndex = 10
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "None"
        Me.RadioButton6.UseVisualStyleBackColor = False
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton8.Location = New System.Drawing.Point(20, 113)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(74, 17)
        Me.RadioButton8.TabIndex = 10
        Me.RadioButton8.Text = "Rectangle"
        Me.RadioButton8.UseVisualStyleBackColor = False
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton7.Location = New System.Drawing.Point(20, 74)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(55, 17)
        Me.RadioButton7.TabIndex = 10
        Me.RadioButton7.Text = "Ellipse"
        Me.RadioButton7.UseVisualStyleBackColor = False
        '
        'DropDownPanel6
        '
        Me.DropDownPanel6.AutoControlMargin = 5
        Me.DropDownPanel6.BackgroundImage = False
        Me.DropDownPanel6.BackgroundImageLayout = False
        Me.DropDownPanel6.BorderStyle = False
        Me.DropDownPanel6.ButtonShape = DropDownPanel.DropDownPanel.eButtonShape.CircularCorners
        Me.DropDownPanel6.Controls.Add(Me.DropDownPanel7)
        Me.DropDownPanel6.Controls.Add(Me.DropDownPanel8)
        Me.DropDownPanel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DropDownPanel6.ForeColor = System.Drawing.Color.DarkRed
        Me.DropDownPanel6.GraphicAutoWidth = False
        Me.DropDownPanel6.GraphicBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel6.GraphicImage = Nothing
        Me.DropDownPanel6.GraphicWidth = 30
        Me.DropDownPanel6.HeaderWidth = 185
        Me.DropDownPanel6.IsOpen = False
        Me.DropDownPanel6.Location = New System.Drawing.Point(348, 106)
        Me.DropDownPanel6.Name = "DropDownPanel6"
        Me.DropDownPanel6.PanelBackColorA = System.Drawing.Color.White
        Me.DropDownPanel6.PanelBackColorB = System.Drawing.Color.White
        Me.DropDownPanel6.PanelBorderColor = System.Drawing.Color.Black
        Me.DropDownPanel6.PanelGradientType = DropDownPanel.DropDownPanel.eGradientType.Solid
        Me.DropDownPanel6.PanelSize = New System.Drawing.Size(197, 183)
        Me.DropDownPanel6.PushPinState = DropDownPanel.DropDownPanel.ePushPinState.Show
        Me.DropDownPanel6.ShowPushPin = True
        Me.DropDownPanel6.Size = New System.Drawing.Size(185, 20)
        Me.DropDownPanel6.StartUpState = DropDownPanel.DropDownPanel.eStartUpState.Closed
        Me.DropDownPanel6.TabIndex = 21
        Me.DropDownPanel6.Text = "Nested"
        Me.DropDownPanel6.TextBoxBackColorA = System.Drawing.Color.White
        Me.DropDownPanel6.TextBoxBackColorB = System.Drawing.Color.White
        Me.DropDownPanel6.TextBoxBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel6.TextBoxGradientType = DropDownPanel.DropDownPanel.eGradientType.Solid
        '
        'DropDownPanel7
        '
        Me.DropDownPanel7.AutoControlMargin = 5
        Me.DropDownPanel7.BackColor = System.Drawing.Color.White
        Me.DropDownPanel7.BackgroundImage = False
        Me.DropDownPanel7.BackgroundImageLayout = False
        Me.DropDownPanel7.BorderStyle = False
        Me.DropDownPanel7.ButtonShape = DropDownPanel.DropDownPanel.eButtonShape.CircularCorners
        Me.DropDownPanel7.Controls.Add(Me.Label1)
        Me.DropDownPanel7.ForeColor = System.Drawing.Color.White
        Me.DropDownPanel7.GraphicAutoWidth = False
        Me.DropDownPanel7.GraphicBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel7.GraphicImage = Nothing
        Me.DropDownPanel7.GraphicWidth = 30
        Me.DropDownPanel7.HeaderWidth = 180
        Me.DropDownPanel7.IsOpen = True
        Me.DropDownPanel7.Location = New System.Drawing.Point(8, 34)
        Me.DropDownPanel7.Name = "DropDownPanel7"
        Me.DropDownPanel7.PanelBackColorA = System.Drawing.Color.LightCoral
        Me.DropDownPanel7.PanelBackColorB = System.Drawing.Color.White
        Me.DropDownPanel7.PanelBorderColor = System.Drawing.Color.Black
        Me.DropDownPanel7.PanelGradientType = DropDownPanel.DropDownPanel.eGradientType.Solid
        Me.DropDownPanel7.PanelSize = New System.Drawing.Size(182, 140)
        Me.DropDownPanel7.PushPinState = DropDownPanel.DropDownPanel.ePushPinState.Show
        Me.DropDownPanel7.ShowPushPin = False
        Me.DropDownPanel7.Size = New System.Drawing.Size(180, 20)
        Me.DropDownPanel7.StartUpState = DropDownPanel.DropDownPanel.eStartUpState.Closed
        Me.DropDownPanel7.TabIndex = 10
        Me.DropDownPanel7.Text = "Child DropDown"
        Me.DropDownPanel7.TextBoxBackColorA = System.Drawing.Color.Red
        Me.DropDownPanel7.TextBoxBackColorB = System.Drawing.Color.White
        Me.DropDownPanel7.TextBoxBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel7.TextBoxGradientType = DropDownPanel.DropDownPanel.eGradientType.Solid
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(23, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(142, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Nested DropDownPanel"
        '
        'DropDownPanel8
        '
        Me.DropDownPanel8.AutoControlMargin = 5
        Me.DropDownPanel8.BackColor = System.Drawing.Color.White
        Me.DropDownPanel8.BackgroundImage = False
        Me.DropDownPanel8.BackgroundImageLayout = False
        Me.DropDownPanel8.BorderStyle = False
        Me.DropDownPanel8.ButtonShape = DropDownPanel.DropDownPanel.eButtonShape.CircularCorners
        Me.DropDownPanel8.Controls.Add(Me.TextBox1)
        Me.DropDownPanel8.GraphicAutoWidth = False
        Me.DropDownPanel8.GraphicBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel8.GraphicImage = Nothing
        Me.DropDownPanel8.GraphicWidth = 30
        Me.DropDownPanel8.HeaderWidth = 180
        Me.DropDownPanel8.IsOpen = True
        Me.DropDownPanel8.Location = New System.Drawing.Point(8, 74)
        Me.DropDownPanel8.Name = "DropDownPanel8"
        Me.DropDownPanel8.PanelBackColorA = System.Drawing.Color.Thistle
        Me.DropDownPanel8.PanelBackColorB = System.Drawing.Color.White
        Me.DropDownPanel8.PanelBorderColor = System.Drawing.Color.Firebrick
        Me.DropDownPanel8.PanelCornerRadius = 50
        Me.DropDownPanel8.PanelGradientType = DropDownPanel.DropDownPanel.eGradientType.Solid
        Me.DropDownPanel8.PanelSize = New System.Drawing.Size(100, 99)
        Me.DropDownPanel8.PushPinState = DropDownPanel.DropDownPanel.ePushPinState.Show
        Me.DropDownPanel8.ShowPushPin = False
        Me.DropDownPanel8.Size = New System.Drawing.Size(180, 124)
        Me.DropDownPanel8.StartUpState = DropDownPanel.DropDownPanel.eStartUpState.Open
        Me.DropDownPanel8.TabIndex = 10
        Me.DropDownPanel8.TextBoxBackColorA = System.Drawing.Color.Gold
        Me.DropDownPanel8.TextBoxBackColorB = System.Drawing.Color.LightYellow
        Me.DropDownPanel8.TextBoxBorderColor = System.Drawing.Color.Indigo
        Me.DropDownPanel8.TextBoxGradientType = DropDownPanel.DropDownPanel.eGradientType.ForwardDiagonal
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.Thistle
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.DarkMagenta
        Me.TextBox1.Location = New System.Drawing.Point(12, 50)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(76, 45)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "Rounded" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Corners"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DropDownPanel9
        '
        Me.DropDownPanel9.AutoControlMargin = 5
        Me.DropDownPanel9.BackgroundImage = False
        Me.DropDownPanel9.BackgroundImageLayout = False
        Me.DropDownPanel9.BorderStyle = False
        Me.DropDownPanel9.ButtonShape = DropDownPanel.DropDownPanel.eButtonShape.CircularCorners
        Me.DropDownPanel9.Controls.Add(Me.TreeView1)
        Me.DropDownPanel9.Controls.Add(Me.Button5)
        Me.DropDownPanel9.Controls.Add(Me.Button4)
        Me.DropDownPanel9.ForeColor = System.Drawing.Color.DarkRed
        Me.DropDownPanel9.GraphicAutoWidth = True
        Me.DropDownPanel9.GraphicBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel9.GraphicImage = Nothing
        Me.DropDownPanel9.GraphicWidth = 50
        Me.DropDownPanel9.HeaderWidth = 185
        Me.DropDownPanel9.IsOpen = False
        Me.DropDownPanel9.Location = New System.Drawing.Point(348, 60)
        Me.DropDownPanel9.Name = "DropDownPanel9"
        Me.DropDownPanel9.PanelBackColorA = System.Drawing.Color.MistyRose
        Me.DropDownPanel9.PanelBackColorB = System.Drawing.Color.White
        Me.DropDownPanel9.PanelBorderColor = System.Drawing.Color.DarkRed
        Me.DropDownPanel9.PanelGradientType = DropDownPanel.DropDownPanel.eGradientType.Solid
        Me.DropDownPanel9.PanelSize = New System.Drawing.Size(185, 146)
        Me.DropDownPanel9.PushPinState = DropDownPanel.DropDownPanel.ePushPinState.Show
        Me.DropDownPanel9.ShowPushPin = True
        Me.DropDownPanel9.Size = New System.Drawing.Size(185, 20)
        Me.DropDownPanel9.StartUpState = DropDownPanel.DropDownPanel.eStartUpState.Closed
        Me.DropDownPanel9.TabIndex = 23
        Me.DropDownPanel9.TextBoxBackColorA = System.Drawing.Color.MistyRose
        Me.DropDownPanel9.TextBoxBackColorB = System.Drawing.Color.White
        Me.DropDownPanel9.TextBoxBorderColor = System.Drawing.Color.DarkRed
        Me.DropDownPanel9.TextBoxGradientType = DropDownPanel.DropDownPanel.eGradientType.Solid
        '
        'TreeView1
        '
        Me.TreeView1.BackColor = System.Drawing.Color.LightPink
        Me.TreeView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeView1.ForeColor = System.Drawing.Color.DarkRed
        Me.TreeView1.LineColor = System.Drawing.Color.DarkRed
        Me.TreeView1.Location = New System.Drawing.Point(5, 25)
        Me.TreeView1.Name = "TreeView1"
        TreeNode18.Name = "Node0"
        TreeNode18.Text = "Node0"
        TreeNode19.Name = "Node7"
        TreeNode19.Text = "Node7"
        TreeNode20.Name = "Node11"
        TreeNode20.Text = "Node11"
        TreeNode21.Name = "Node10"
        TreeNode21.Text = "Node10"
        TreeNode22.Name = "Node8"
        TreeNode22.Text = "Node8"
        TreeNode23.Name = "Node9"
        TreeNode23.Text = "Node9"
        TreeNode24.Name = "Node5"
        TreeNode24.Text = "Node5"
        TreeNode25.Name = "Node6"
        TreeNode25.Text = "Node6"
        TreeNode26.Name = "Node1"
        TreeNode26.Text = "Node1"
        TreeNode27.Name = "Node2"
        TreeNode27.Text = "Node2"
        TreeNode28.Name = "Node12"
        TreeNode28.Text = "Node12"
        TreeNode29.Name = "Node13"
        TreeNode29.Text = "Node13"
        TreeNode30.Name = "Node3"
        TreeNode30.Text = "Node3"
        TreeNode31.Name = "Node4"
        TreeNode31.Text = "Node4"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode18, TreeNode26, TreeNode27, TreeNode30, TreeNode31})
        Me.TreeView1.Size = New System.Drawing.Size(175, 104)
        Me.TreeView1.TabIndex = 13
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(99, 135)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 12
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(11, 136)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(74, 21)
        Me.Button4.TabIndex = 11
        Me.Button4.Text = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'DropDownPanel2
        '
        Me.DropDownPanel2.AutoControlMargin = 5
        Me.DropDownPanel2.BackgroundImage = False
        Me.DropDownPanel2.BackgroundImageLayout = False
        Me.DropDownPanel2.BorderStyle = False
        Me.DropDownPanel2.ButtonShape = DropDownPanel.DropDownPanel.eButtonShape.SquareCorners
        Me.DropDownPanel2.Controls.Add(Me.MonthCalendar1)
        Me.DropDownPanel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DropDownPanel2.ForeColor = System.Drawing.Color.Blue
        Me.DropDownPanel2.GraphicAutoWidth = False
        Me.DropDownPanel2.GraphicBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel2.GraphicImage = Nothing
        Me.DropDownPanel2.GraphicWidth = 30
        Me.DropDownPanel2.HeaderWidth = 185
        Me.DropDownPanel2.IsOpen = False
        Me.DropDownPanel2.Location = New System.Drawing.Point(348, 14)
        Me.DropDownPanel2.Name = "DropDownPanel2"
        Me.DropDownPanel2.PanelBackColorA = System.Drawing.Color.Moccasin
        Me.DropDownPanel2.PanelBackColorB = System.Drawing.Color.White
        Me.DropDownPanel2.PanelBorderColor = System.Drawing.Color.Black
        Me.DropDownPanel2.PanelGradientType = DropDownPanel.DropDownPanel.eGradientType.Solid
        Me.DropDownPanel2.PanelSize = New System.Drawing.Size(192, 170)
        Me.DropDownPanel2.PushPinState = DropDownPanel.DropDownPanel.ePushPinState.Show
        Me.DropDownPanel2.ShowPushPin = True
        Me.DropDownPanel2.Size = New System.Drawing.Size(185, 20)
        Me.DropDownPanel2.StartUpState = DropDownPanel.DropDownPanel.eStartUpState.Closed
        Me.DropDownPanel2.TabIndex = 14
        Me.DropDownPanel2.Text = "Pick A Date"
        Me.DropDownPanel2.TextBoxBackColorA = System.Drawing.Color.LightCyan
        Me.DropDownPanel2.TextBoxBackColorB = System.Drawing.Color.White
        Me.DropDownPanel2.TextBoxBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel2.TextBoxCornerRadius = 11
        Me.DropDownPanel2.TextBoxGradientType = DropDownPanel.DropDownPanel.eGradientType.VerticalCenter
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.BackColor = System.Drawing.Color.Moccasin
        Me.MonthCalendar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MonthCalendar1.Location = New System.Drawing.Point(7, 27)
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.TabIndex = 9
        '
        'DropDownPanel3
        '
        Me.DropDownPanel3.AutoControlMargin = 5
        Me.DropDownPanel3.BackgroundImage = False
        Me.DropDownPanel3.BackgroundImageLayout = False
        Me.DropDownPanel3.BorderStyle = False
        Me.DropDownPanel3.ButtonShape = DropDownPanel.DropDownPanel.eButtonShape.CircularCorners
        Me.DropDownPanel3.Controls.Add(Me.butClear)
        Me.DropDownPanel3.Controls.Add(Me.TabControl1)
        Me.DropDownPanel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DropDownPanel3.ForeColor = System.Drawing.Color.MediumBlue
        Me.DropDownPanel3.GraphicAutoWidth = True
        Me.DropDownPanel3.GraphicBorderColor = System.Drawing.Color.MediumBlue
        Me.DropDownPanel3.GraphicImage = Nothing
        Me.DropDownPanel3.GraphicWidth = 30
        Me.DropDownPanel3.HeaderWidth = 286
        Me.DropDownPanel3.IsOpen = False
        Me.DropDownPanel3.Location = New System.Drawing.Point(45, 214)
        Me.DropDownPanel3.Name = "DropDownPanel3"
        Me.DropDownPanel3.PanelBackColorA = System.Drawing.Color.White
        Me.DropDownPanel3.PanelBackColorB = System.Drawing.Color.White
        Me.DropDownPanel3.PanelBorderColor = System.Drawing.Color.Black
        Me.DropDownPanel3.PanelGradientType = DropDownPanel.DropDownPanel.eGradientType.Solid
        Me.DropDownPanel3.PanelSize = New System.Drawing.Size(459, 210)
        Me.DropDownPanel3.PushPinState = DropDownPanel.DropDownPanel.ePushPinState.Show
        Me.DropDownPanel3.ShowPushPin = True
        Me.DropDownPanel3.Size = New System.Drawing.Size(286, 20)
        Me.DropDownPanel3.StartUpState = DropDownPanel.DropDownPanel.eStartUpState.Closed
        Me.DropDownPanel3.TabIndex = 15
        Me.DropDownPanel3.TextBoxBackColorA = System.Drawing.Color.White
        Me.DropDownPanel3.TextBoxBackColorB = System.Drawing.Color.White
        Me.DropDownPanel3.TextBoxBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel3.TextBoxCornerRadius = 0
        Me.DropDownPanel3.TextBoxGradientType = DropDownPanel.DropDownPanel.eGradientType.Solid
        '
        'butClear
        '
        Me.butClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butClear.Location = New System.Drawing.Point(266, 28)
        Me.butClear.Name = "butClear"
        Me.butClear.Size = New System.Drawing.Size(119, 23)
        Me.butClear.TabIndex = 25
        Me.butClear.Text = "Clear Selection"
        Me.butClear.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(3, 32)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(452, 195)
        Me.TabControl1.TabIndex = 10
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Jack)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(444, 166)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Jack"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Jack
        '
        Me.Jack.Image = CType(resources.GetObject("Jack.Image"), System.Drawing.Image)
        Me.Jack.Location = New System.Drawing.Point(161, 6)
        Me.Jack.Name = "Jack"
        Me.Jack.Size = New System.Drawing.Size(122, 154)
        Me.Jack.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Jack.TabIndex = 0
        Me.Jack.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Evolution)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(444, 166)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Evolution"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Evolution
        '
        Me.Evolution.Image = CType(resources.GetObject("Evolution.Image"), System.Drawing.Image)
        Me.Evolution.Location = New System.Drawing.Point(3, 6)
        Me.Evolution.Name = "Evolution"
        Me.Evolution.Size = New System.Drawing.Size(441, 157)
        Me.Evolution.TabIndex = 18
        Me.Evolution.TabStop = False
        '
        'DropDownPanel5
        '
        Me.DropDownPanel5.AutoControlMargin = 3
        Me.DropDownPanel5.BackgroundImage = False
        Me.DropDownPanel5.BackgroundImageLayout = False
        Me.DropDownPanel5.BorderStyle = False
        Me.DropDownPanel5.ButtonShape = DropDownPanel.DropDownPanel.eButtonShape.CircularCorners
        Me.DropDownPanel5.Controls.Add(Me.CheckedListBox1)
        Me.DropDownPanel5.GraphicAutoWidth = False
        Me.DropDownPanel5.GraphicBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel5.GraphicImage = Nothing
        Me.DropDownPanel5.GraphicWidth = 30
        Me.DropDownPanel5.HeaderWidth = 117
        Me.DropDownPanel5.IsOpen = False
        Me.DropDownPanel5.Location = New System.Drawing.Point(186, 4)
        Me.DropDownPanel5.Name = "DropDownPanel5"
        Me.DropDownPanel5.PanelBackColorA = System.Drawing.Color.White
        Me.DropDownPanel5.PanelBackColorB = System.Drawing.Color.White
        Me.DropDownPanel5.PanelBorderColor = System.Drawing.Color.Black
        Me.DropDownPanel5.PanelCornerRadius = 0
        Me.DropDownPanel5.PanelGradientType = DropDownPanel.DropDownPanel.eGradientType.Solid
        Me.DropDownPanel5.PanelSize = New System.Drawing.Size(89, 99)
        Me.DropDownPanel5.PushPinState = DropDownPanel.DropDownPanel.ePushPinState.Show
        Me.DropDownPanel5.ShowPushPin = True
        Me.DropDownPanel5.Size = New System.Drawing.Size(117, 20)
        Me.DropDownPanel5.StartUpState = DropDownPanel.DropDownPanel.eStartUpState.Closed
        Me.DropDownPanel5.TabIndex = 21
        Me.DropDownPanel5.Text = "0 Checked"
        Me.DropDownPanel5.TextBoxBackColorA = System.Drawing.Color.White
        Me.DropDownPanel5.TextBoxBackColorB = System.Drawing.Color.White
        Me.DropDownPanel5.TextBoxBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel5.TextBoxCornerRadius = 8
        Me.DropDownPanel5.TextBoxGradientType = DropDownPanel.DropDownPanel.eGradientType.Solid
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.CheckOnClick = True
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Items.AddRange(New Object() {"Track1", "Track2", "Track3", "Track4", "Track5", "Track6"})
        Me.CheckedListBox1.Location = New System.Drawing.Point(3, 23)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(83, 94)
        Me.CheckedListBox1.TabIndex = 10
        Me.CheckedListBox1.ThreeDCheckBoxes = True
        '
        'DropDownPanel1
        '
        Me.DropDownPanel1.AutoControlMargin = 5
        Me.DropDownPanel1.BackColor = System.Drawing.Color.Transparent
        Me.DropDownPanel1.BackgroundImage = False
        Me.DropDownPanel1.BackgroundImageLayout = False
        Me.DropDownPanel1.BorderStyle = False
        Me.DropDownPanel1.ButtonShape = DropDownPanel.DropDownPanel.eButtonShape.CircularCorners
        Me.DropDownPanel1.Controls.Add(Me.Button1)
        Me.DropDownPanel1.Controls.Add(Me.Button3)
        Me.DropDownPanel1.Controls.Add(Me.Button2)
        Me.DropDownPanel1.GraphicAutoWidth = False
        Me.DropDownPanel1.GraphicBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel1.GraphicImage = Nothing
        Me.DropDownPanel1.GraphicWidth = 30
        Me.DropDownPanel1.HeaderWidth = 122
        Me.DropDownPanel1.IsOpen = False
        Me.DropDownPanel1.Location = New System.Drawing.Point(4, 4)
        Me.DropDownPanel1.Name = "DropDownPanel1"
        Me.DropDownPanel1.PanelBackColorA = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DropDownPanel1.PanelBackColorB = System.Drawing.Color.Transparent
        Me.DropDownPanel1.PanelBorderColor = System.Drawing.Color.Transparent
        Me.DropDownPanel1.PanelGradientType = DropDownPanel.DropDownPanel.eGradientType.VerticalCenter
        Me.DropDownPanel1.PanelSize = New System.Drawing.Size(309, 53)
        Me.DropDownPanel1.PushPinState = DropDownPanel.DropDownPanel.ePushPinState.Show
        Me.DropDownPanel1.ShowPushPin = False
        Me.DropDownPanel1.Size = New System.Drawing.Size(122, 20)
        Me.DropDownPanel1.StartUpState = DropDownPanel.DropDownPanel.eStartUpState.Closed
        Me.DropDownPanel1.TabIndex = 13
        Me.DropDownPanel1.TextBoxBackColorA = System.Drawing.Color.LightYellow
        Me.DropDownPanel1.TextBoxBackColorB = System.Drawing.Color.White
        Me.DropDownPanel1.TextBoxBorderColor = System.Drawing.Color.Teal
        Me.DropDownPanel1.TextBoxGradientType = DropDownPanel.DropDownPanel.eGradientType.Solid
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(10, 27)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 37)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(224, 27)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 37)
        Me.Button3.TabIndex = 12
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(118, 27)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 37)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(548, 460)
        Me.Controls.Add(Me.DropDownPanel4)
        Me.Controls.Add(Me.DropDownPanel11)
        Me.Controls.Add(Me.DropDownPanel10)
        Me.Controls.Add(Me.DropDownPanel6)
        Me.Controls.Add(Me.DropDownPanel9)
        Me.Controls.Add(Me.DropDownPanel2)
        Me.Controls.Add(Me.butResize)
        Me.Controls.Add(Me.DropDownPanel3)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.Text = "Drop Down Panel"
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DropDownPanel4.ResumeLayout(False)
        Me.DropDownPanel4.PerformLayout()
        Me.DropDownPanel11.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.DropDownPanel10.ResumeLayout(False)
        Me.DropDownPanel10.PerformLayout()
        Me.DropDownPanel6.ResumeLayout(False)
        Me.DropDownPanel7.ResumeLayout(False)
        Me.DropDownPanel7.PerformLayout()
        Me.DropDownPanel8.ResumeLayout(False)
        Me.DropDownPanel8.PerformLayout()
        Me.DropDownPanel9.ResumeLayout(False)
        Me.DropDownPanel2.ResumeLayout(False)
        Me.DropDownPanel3.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.Jack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.Evolution, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DropDownPanel5.ResumeLayout(False)
        Me.DropDownPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents DropDownPanel1 As DropDownPanel.DropDownPanel
    Friend WithEvents DropDownPanel2 As DropDownPanel.DropDownPanel
    Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents DropDownPanel3 As DropDownPanel.DropDownPanel
    Friend WithEvents Evolution As System.Windows.Forms.PictureBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Jack As System.Windows.Forms.PictureBox
    Friend WithEvents DropDownPanel4 As DropDownPanel.DropDownPanel
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents DropDownPanel5 As DropDownPanel.DropDownPanel
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents DropDownPanel6 As DropDownPanel.DropDownPanel
    Friend WithEvents DropDownPanel7 As DropDownPanel.DropDownPanel
    Friend WithEvents DropDownPanel8 As DropDownPanel.DropDownPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DropDownPanel9 As DropDownPanel.DropDownPanel
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents butClear As System.Windows.Forms.Button
    Friend WithEvents DropDownPanel10 As DropDownPanel.DropDownPanel
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents DropDownPanel11 As DropDownPanel.DropDownPanel
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents butResize As System.Windows.Forms.Button
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
