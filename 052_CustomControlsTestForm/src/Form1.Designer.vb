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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MyTabControl1 = New CustomControlsLib.MyTabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MyButton1 = New CustomControlsLib.MyButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.MyButtonCustom = New CustomControlsLib.MyButton()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.panMoveLabel = New System.Windows.Forms.Panel()
        Me.lblMove = New System.Windows.Forms.Label()
        Me.MyButtonMoveUp = New CustomControlsLib.MyButton()
        Me.MyButtonMoveDn = New CustomControlsLib.MyButton()
        Me.MyButtonMoveLeft = New CustomControlsLib.MyButton()
        Me.MyButtonMoveRight = New CustomControlsLib.MyButton()
        Me.MyButtonMoveCenter = New CustomControlsLib.MyButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.MyButton2 = New CustomControlsLib.MyButton()
        Me.MyButton3 = New CustomControlsLib.MyButton()
        Me.MyButton4 = New CustomControlsLib.MyButton()
        Me.MyButton5 = New CustomControlsLib.MyButton()
        Me.MyButton6 = New CustomControlsLib.MyButton()
        Me.MyButton7 = New CustomControlsLib.MyButton()
        Me.MyButton8 = New CustomControlsLib.MyButton()
        Me.MyButton9 = New CustomControlsLib.MyButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.MyButtonRound = New CustomControlsLib.MyButton()
        Me.MyButtonRound2 = New CustomControlsLib.MyButton()
        Me.MyButtonON = New CustomControlsLib.MyButton()
        Me.MyButtonEllipse = New CustomControlsLib.MyButton()
        Me.Button_SaveImage = New System.Windows.Forms.Button()
        Me.chkPanelBack = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.MyButtonOverPanel1 = New CustomControlsLib.MyButton()
        Me.MyButtonOverPanel2 = New CustomControlsLib.MyButton()
        Me.MyButtonOverPanel3 = New CustomControlsLib.MyButton()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.MyButton10 = New CustomControlsLib.MyButton()
        Me.MyButton11 = New CustomControlsLib.MyButton()
        Me.MyButton12 = New CustomControlsLib.MyButton()
        Me.MyButton13 = New CustomControlsLib.MyButton()
        Me.MyGroupBox1 = New CustomControlsLib.MyGroupBox()
        Me.MyButton14 = New CustomControlsLib.MyButton()
        Me.MyButton15 = New CustomControlsLib.MyButton()
        Me.MyButton16 = New CustomControlsLib.MyButton()
        Me.MyButton17 = New CustomControlsLib.MyButton()
        Me.MyGroupBox2 = New CustomControlsLib.MyGroupBox()
        Me.MyButton18 = New CustomControlsLib.MyButton()
        Me.MyButton19 = New CustomControlsLib.MyButton()
        Me.MyButton20 = New CustomControlsLib.MyButton()
        Me.MyButton21 = New CustomControlsLib.MyButton()
        Me.MyButton22 = New CustomControlsLib.MyButton()
        Me.chkEnabledExamples = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.MyButtonBB = New CustomControlsLib.MyButton()
        Me.MyButtonBob = New CustomControlsLib.MyButton()
        Me.MyButtonBubble = New CustomControlsLib.MyButton()
        Me.MyButtonDuhMan = New CustomControlsLib.MyButton()
        Me.MyButtonJack = New CustomControlsLib.MyButton()
        Me.MyButtonHHG = New CustomControlsLib.MyButton()
        Me.MyButtonGDExit = New CustomControlsLib.MyButton()
        Me.MyListView1 = New CustomControlsLib.MyListView()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cmb_Bins = New CustomControlsLib.MyComboBox()
        Me.cmb_Sampling = New CustomControlsLib.MyComboBox()
        Me.cmb_PulsePolarity = New CustomControlsLib.MyComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.MyComboBox1 = New CustomControlsLib.MyComboBox()
        Me.MyComboBox2 = New CustomControlsLib.MyComboBox()
        Me.MyComboBox3 = New CustomControlsLib.MyComboBox()
        Me.MyComboBox4 = New CustomControlsLib.MyComboBox()
        Me.MyComboBox5 = New CustomControlsLib.MyComboBox()
        Me.MyComboBox6 = New CustomControlsLib.MyComboBox()
        Me.MyComboBox7 = New CustomControlsLib.MyComboBox()
        Me.MyComboBox8 = New CustomControlsLib.MyComboBox()
        Me.GroupBox_Language = New CustomControlsLib.MyGroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ComboBox_Language = New CustomControlsLib.MyComboBox()
        Me.CheckBox_EnableTextBoxes = New System.Windows.Forms.CheckBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MyTextBox1 = New CustomControlsLib.MyTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.MyTextBox2 = New CustomControlsLib.MyTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MyTextBox3 = New CustomControlsLib.MyTextBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MyTextBox4 = New CustomControlsLib.MyTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MyTextBox5 = New CustomControlsLib.MyTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.MyTextBox6 = New CustomControlsLib.MyTextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.MyTextBox7 = New CustomControlsLib.MyTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.MyTextBox8 = New CustomControlsLib.MyTextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.MyTextBox9 = New CustomControlsLib.MyTextBox()
        Me.MyGroupBox4 = New CustomControlsLib.MyGroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox_CenterX = New CustomControlsLib.MyTextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox_Down_CenterX = New CustomControlsLib.MyTextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox_CenterY = New CustomControlsLib.MyTextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBox_Down_CenterY = New CustomControlsLib.MyTextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox_FocusX = New CustomControlsLib.MyTextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBox_Down_FocusX = New CustomControlsLib.MyTextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBox_FocusY = New CustomControlsLib.MyTextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox_Down_FocusY = New CustomControlsLib.MyTextBox()
        Me.MyGroupBox3 = New CustomControlsLib.MyGroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox_BlendUp1 = New CustomControlsLib.MyTextBox()
        Me.TextBox_BlendDown1 = New CustomControlsLib.MyTextBox()
        Me.TextBox_BlendUp2 = New CustomControlsLib.MyTextBox()
        Me.TextBox_BlendDown2 = New CustomControlsLib.MyTextBox()
        Me.TextBox_BlendUp3 = New CustomControlsLib.MyTextBox()
        Me.TextBox_BlendDown3 = New CustomControlsLib.MyTextBox()
        Me.MyTextBox10 = New CustomControlsLib.MyTextBox()
        Me.MyTextBox11 = New CustomControlsLib.MyTextBox()
        Me.MyTextBox12 = New CustomControlsLib.MyTextBox()
        Me.MyTextBox13 = New CustomControlsLib.MyTextBox()
        Me.MyTextBox14 = New CustomControlsLib.MyTextBox()
        Me.MyTextBox15 = New CustomControlsLib.MyTextBox()
        Me.MyTextBox16 = New CustomControlsLib.MyTextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.MyTabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.panMoveLabel.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.MyGroupBox1.SuspendLayout()
        Me.MyGroupBox2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox_Language.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.MyGroupBox4.SuspendLayout()
        Me.MyGroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'MyTabControl1
        '
        Me.MyTabControl1.Controls.Add(Me.TabPage1)
        Me.MyTabControl1.Controls.Add(Me.TabPage2)
        Me.MyTabControl1.Controls.Add(Me.TabPage3)
        Me.MyTabControl1.Controls.Add(Me.TabPage4)
        Me.MyTabControl1.Controls.Add(Me.TabPage5)
        Me.MyTabControl1.Controls.Add(Me.TabPage6)
        Me.MyTabControl1.Controls.Add(Me.TabPage7)
        Me.MyTabControl1.Name = "MyTabControl1"
        Me.MyTabControl1.Size = New System.Drawing.Size(800, 560)
        Me.MyTabControl1.TabIndex = 0
        Me.MyTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox7)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.Button_SaveImage)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(792, 534)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.UseVisualStyleBackColor = True
        Me.TabPage1.Text = "MyButton"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.chkPanelBack)
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(792, 534)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.UseVisualStyleBackColor = True
        Me.TabPage2.Text = "Over a Panel"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox8)
        Me.TabPage3.Controls.Add(Me.MyGroupBox1)
        Me.TabPage3.Controls.Add(Me.MyGroupBox2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(792, 534)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.UseVisualStyleBackColor = True
        Me.TabPage3.Text = "Aqua Buttons"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.chkEnabledExamples)
        Me.TabPage4.Controls.Add(Me.GroupBox6)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(792, 534)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.UseVisualStyleBackColor = True
        Me.TabPage4.Text = "Side Images"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.MyListView1)
        Me.TabPage5.Controls.Add(Me.Label25)
        Me.TabPage5.Controls.Add(Me.cmb_Bins)
        Me.TabPage5.Controls.Add(Me.cmb_Sampling)
        Me.TabPage5.Controls.Add(Me.cmb_PulsePolarity)
        Me.TabPage5.Controls.Add(Me.TextBox1)
        Me.TabPage5.Controls.Add(Me.TextBox2)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(792, 534)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.UseVisualStyleBackColor = True
        Me.TabPage5.Text = "List and Combos"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Label8)
        Me.TabPage6.Controls.Add(Me.Label9)
        Me.TabPage6.Controls.Add(Me.MyComboBox1)
        Me.TabPage6.Controls.Add(Me.MyComboBox2)
        Me.TabPage6.Controls.Add(Me.MyComboBox3)
        Me.TabPage6.Controls.Add(Me.MyComboBox4)
        Me.TabPage6.Controls.Add(Me.MyComboBox5)
        Me.TabPage6.Controls.Add(Me.MyComboBox6)
        Me.TabPage6.Controls.Add(Me.MyComboBox7)
        Me.TabPage6.Controls.Add(Me.MyComboBox8)
        Me.TabPage6.Controls.Add(Me.GroupBox_Language)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(792, 534)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.UseVisualStyleBackColor = True
        Me.TabPage6.Text = "MyComboBox"
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.CheckBox_EnableTextBoxes)
        Me.TabPage7.Controls.Add(Me.GroupBox9)
        Me.TabPage7.Controls.Add(Me.GroupBox10)
        Me.TabPage7.Controls.Add(Me.MyGroupBox4)
        Me.TabPage7.Controls.Add(Me.MyGroupBox3)
        Me.TabPage7.Controls.Add(Me.MyTextBox10)
        Me.TabPage7.Controls.Add(Me.MyTextBox11)
        Me.TabPage7.Controls.Add(Me.MyTextBox12)
        Me.TabPage7.Controls.Add(Me.MyTextBox13)
        Me.TabPage7.Controls.Add(Me.MyTextBox14)
        Me.TabPage7.Controls.Add(Me.MyTextBox15)
        Me.TabPage7.Controls.Add(Me.MyTextBox16)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(792, 534)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.UseVisualStyleBackColor = True
        Me.TabPage7.Text = "MyTextBox"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.MyButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(150, 130)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.Text = "Custom Button"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 50)
        Me.Label1.TabIndex = 0
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label1.Text = "Simple: a MyButton used like a normal button"
        '
        'MyButton1
        '
        Me.MyButton1.Location = New System.Drawing.Point(20, 80)
        Me.MyButton1.Name = "MyButton1"
        Me.MyButton1.Size = New System.Drawing.Size(110, 34)
        Me.MyButton1.TabIndex = 1
        Me.MyButton1.Text = "Open"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.MyButtonCustom)
        Me.GroupBox3.Location = New System.Drawing.Point(166, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(180, 130)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.Text = "Standard Button versus MyButton"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(16, 24)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(148, 40)
        Me.Button1.TabIndex = 0
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Text = "Normal MS Button"
        '
        'MyButtonCustom
        '
        Me.MyButtonCustom.Location = New System.Drawing.Point(16, 76)
        Me.MyButtonCustom.Name = "MyButtonCustom"
        Me.MyButtonCustom.Size = New System.Drawing.Size(148, 40)
        Me.MyButtonCustom.TabIndex = 1
        Me.MyButtonCustom.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.MyButtonCustom.Text = "Custom Button"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.panMoveLabel)
        Me.GroupBox7.Controls.Add(Me.MyButtonMoveUp)
        Me.GroupBox7.Controls.Add(Me.MyButtonMoveDn)
        Me.GroupBox7.Controls.Add(Me.MyButtonMoveLeft)
        Me.GroupBox7.Controls.Add(Me.MyButtonMoveRight)
        Me.GroupBox7.Controls.Add(Me.MyButtonMoveCenter)
        Me.GroupBox7.Location = New System.Drawing.Point(354, 8)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(260, 130)
        Me.GroupBox7.TabIndex = 2
        Me.GroupBox7.Text = "Triangle Buttons"
        '
        'panMoveLabel
        '
        Me.panMoveLabel.Controls.Add(Me.lblMove)
        Me.panMoveLabel.Location = New System.Drawing.Point(6, 18)
        Me.panMoveLabel.Name = "panMoveLabel"
        Me.panMoveLabel.Size = New System.Drawing.Size(100, 100)
        Me.panMoveLabel.TabIndex = 0
        Me.panMoveLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'lblMove
        '
        Me.lblMove.Location = New System.Drawing.Point(20, 41)
        Me.lblMove.Name = "lblMove"
        Me.lblMove.Size = New System.Drawing.Size(59, 13)
        Me.lblMove.TabIndex = 0
        Me.lblMove.AutoSize = True
        Me.lblMove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblMove.Text = "Move Me"
        '
        'MyButtonMoveUp
        '
        Me.MyButtonMoveUp.Location = New System.Drawing.Point(162, 12)
        Me.MyButtonMoveUp.Name = "MyButtonMoveUp"
        Me.MyButtonMoveUp.Size = New System.Drawing.Size(30, 40)
        Me.MyButtonMoveUp.TabIndex = 1
        Me.MyButtonMoveUp.ColorFillSolid = System.Drawing.Color.ForestGreen
        Me.MyButtonMoveUp.FillType = CustomControlsLib.MyButton.eFillType.Solid
        Me.MyButtonMoveUp.Shape = CustomControlsLib.MyButton.eShape.TriangleUp
        '
        'MyButtonMoveDn
        '
        Me.MyButtonMoveDn.Location = New System.Drawing.Point(162, 86)
        Me.MyButtonMoveDn.Name = "MyButtonMoveDn"
        Me.MyButtonMoveDn.Size = New System.Drawing.Size(30, 40)
        Me.MyButtonMoveDn.TabIndex = 2
        Me.MyButtonMoveDn.ColorFillSolid = System.Drawing.Color.ForestGreen
        Me.MyButtonMoveDn.FillType = CustomControlsLib.MyButton.eFillType.Solid
        Me.MyButtonMoveDn.Shape = CustomControlsLib.MyButton.eShape.TriangleDown
        '
        'MyButtonMoveLeft
        '
        Me.MyButtonMoveLeft.Location = New System.Drawing.Point(110, 54)
        Me.MyButtonMoveLeft.Name = "MyButtonMoveLeft"
        Me.MyButtonMoveLeft.Size = New System.Drawing.Size(49, 30)
        Me.MyButtonMoveLeft.TabIndex = 3
        Me.MyButtonMoveLeft.ColorFillSolid = System.Drawing.Color.ForestGreen
        Me.MyButtonMoveLeft.FillType = CustomControlsLib.MyButton.eFillType.Solid
        Me.MyButtonMoveLeft.Shape = CustomControlsLib.MyButton.eShape.TriangleLeft
        '
        'MyButtonMoveRight
        '
        Me.MyButtonMoveRight.Location = New System.Drawing.Point(196, 54)
        Me.MyButtonMoveRight.Name = "MyButtonMoveRight"
        Me.MyButtonMoveRight.Size = New System.Drawing.Size(49, 30)
        Me.MyButtonMoveRight.TabIndex = 4
        Me.MyButtonMoveRight.ColorFillSolid = System.Drawing.Color.ForestGreen
        Me.MyButtonMoveRight.FillType = CustomControlsLib.MyButton.eFillType.Solid
        Me.MyButtonMoveRight.Shape = CustomControlsLib.MyButton.eShape.TriangleRight
        '
        'MyButtonMoveCenter
        '
        Me.MyButtonMoveCenter.Location = New System.Drawing.Point(164, 55)
        Me.MyButtonMoveCenter.Name = "MyButtonMoveCenter"
        Me.MyButtonMoveCenter.Size = New System.Drawing.Size(27, 27)
        Me.MyButtonMoveCenter.TabIndex = 5
        Me.MyButtonMoveCenter.ColorFillSolid = System.Drawing.Color.ForestGreen
        Me.MyButtonMoveCenter.FillType = CustomControlsLib.MyButton.eFillType.Solid
        Me.MyButtonMoveCenter.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.MyButton2)
        Me.GroupBox2.Controls.Add(Me.MyButton3)
        Me.GroupBox2.Controls.Add(Me.MyButton4)
        Me.GroupBox2.Controls.Add(Me.MyButton5)
        Me.GroupBox2.Controls.Add(Me.MyButton6)
        Me.GroupBox2.Controls.Add(Me.MyButton7)
        Me.GroupBox2.Controls.Add(Me.MyButton8)
        Me.GroupBox2.Controls.Add(Me.MyButton9)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 146)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(606, 84)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.Text = "Customized MyButtons"
        '
        'MyButton2
        '
        Me.MyButton2.Location = New System.Drawing.Point(8, 30)
        Me.MyButton2.Name = "MyButton2"
        Me.MyButton2.Size = New System.Drawing.Size(70, 34)
        Me.MyButton2.TabIndex = 0
        Me.MyButton2.Shape = CustomControlsLib.MyButton.eShape.TriangleUp
        Me.MyButton2.Text = "Triangle"
        '
        'MyButton3
        '
        Me.MyButton3.Corners.UpperLeft = CType(10, Short)
        Me.MyButton3.Corners.UpperRight = CType(10, Short)
        Me.MyButton3.Corners.LowerRight = CType(0, Short)
        Me.MyButton3.Corners.LowerLeft = CType(0, Short)
        Me.MyButton3.Location = New System.Drawing.Point(82, 30)
        Me.MyButton3.Name = "MyButton3"
        Me.MyButton3.Size = New System.Drawing.Size(70, 34)
        Me.MyButton3.TabIndex = 1
        Me.MyButton3.Text = "Tabbed"
        '
        'MyButton4
        '
        Me.MyButton4.Corners.UpperLeft = CType(12, Short)
        Me.MyButton4.Corners.UpperRight = CType(12, Short)
        Me.MyButton4.Corners.LowerRight = CType(12, Short)
        Me.MyButton4.Corners.LowerLeft = CType(12, Short)
        Me.MyButton4.Location = New System.Drawing.Point(156, 30)
        Me.MyButton4.Name = "MyButton4"
        Me.MyButton4.Size = New System.Drawing.Size(70, 34)
        Me.MyButton4.TabIndex = 2
        Me.MyButton4.Text = "Rounded"
        '
        'MyButton5
        '
        Me.MyButton5.Corners.UpperLeft = CType(15, Short)
        Me.MyButton5.Corners.UpperRight = CType(0, Short)
        Me.MyButton5.Corners.LowerRight = CType(15, Short)
        Me.MyButton5.Corners.LowerLeft = CType(0, Short)
        Me.MyButton5.Location = New System.Drawing.Point(230, 30)
        Me.MyButton5.Name = "MyButton5"
        Me.MyButton5.Size = New System.Drawing.Size(70, 34)
        Me.MyButton5.TabIndex = 3
        Me.MyButton5.Text = "Odd Corners"
        '
        'MyButton6
        '
        Me.MyButton6.Location = New System.Drawing.Point(304, 30)
        Me.MyButton6.Name = "MyButton6"
        Me.MyButton6.Size = New System.Drawing.Size(70, 34)
        Me.MyButton6.TabIndex = 4
        Me.MyButton6.Text = "A"
        '
        'MyButton7
        '
        Me.MyButton7.Location = New System.Drawing.Point(378, 30)
        Me.MyButton7.Name = "MyButton7"
        Me.MyButton7.Size = New System.Drawing.Size(70, 34)
        Me.MyButton7.TabIndex = 5
        Me.MyButton7.Text = "B"
        '
        'MyButton8
        '
        Me.MyButton8.Location = New System.Drawing.Point(452, 30)
        Me.MyButton8.Name = "MyButton8"
        Me.MyButton8.Size = New System.Drawing.Size(70, 34)
        Me.MyButton8.TabIndex = 6
        Me.MyButton8.Text = "C"
        '
        'MyButton9
        '
        Me.MyButton9.Corners.UpperLeft = CType(0, Short)
        Me.MyButton9.Corners.UpperRight = CType(0, Short)
        Me.MyButton9.Corners.LowerRight = CType(0, Short)
        Me.MyButton9.Corners.LowerLeft = CType(0, Short)
        Me.MyButton9.Location = New System.Drawing.Point(526, 30)
        Me.MyButton9.Name = "MyButton9"
        Me.MyButton9.Size = New System.Drawing.Size(70, 34)
        Me.MyButton9.TabIndex = 7
        Me.MyButton9.Text = "Squared"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.MyButtonRound)
        Me.GroupBox4.Controls.Add(Me.MyButtonRound2)
        Me.GroupBox4.Controls.Add(Me.MyButtonON)
        Me.GroupBox4.Controls.Add(Me.MyButtonEllipse)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 236)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(300, 200)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.Text = "Round Buttons"
        '
        'MyButtonRound
        '
        Me.MyButtonRound.Location = New System.Drawing.Point(16, 24)
        Me.MyButtonRound.Name = "MyButtonRound"
        Me.MyButtonRound.Size = New System.Drawing.Size(100, 100)
        Me.MyButtonRound.TabIndex = 0
        Me.MyButtonRound.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.MyButtonRound.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.MyButtonRound.Text = "Round Custom Button"
        '
        'MyButtonRound2
        '
        Me.MyButtonRound2.Location = New System.Drawing.Point(150, 24)
        Me.MyButtonRound2.Name = "MyButtonRound2"
        Me.MyButtonRound2.Size = New System.Drawing.Size(100, 100)
        Me.MyButtonRound2.TabIndex = 1
        Me.MyButtonRound2.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.MyButtonRound2.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.MyButtonRound2.Text = "Search"
        '
        'MyButtonON
        '
        Me.MyButtonON.Location = New System.Drawing.Point(40, 140)
        Me.MyButtonON.Name = "MyButtonON"
        Me.MyButtonON.Size = New System.Drawing.Size(44, 44)
        Me.MyButtonON.TabIndex = 2
        Me.MyButtonON.ColorFillSolid = System.Drawing.Color.Green
        Me.MyButtonON.FillType = CustomControlsLib.MyButton.eFillType.Solid
        Me.MyButtonON.ForeColor = System.Drawing.Color.White
        Me.MyButtonON.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.MyButtonON.Text = "On"
        '
        'MyButtonEllipse
        '
        Me.MyButtonEllipse.Location = New System.Drawing.Point(120, 136)
        Me.MyButtonEllipse.Name = "MyButtonEllipse"
        Me.MyButtonEllipse.Size = New System.Drawing.Size(120, 50)
        Me.MyButtonEllipse.TabIndex = 3
        Me.MyButtonEllipse.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.MyButtonEllipse.Text = "Ellipse"
        '
        'Button_SaveImage
        '
        Me.Button_SaveImage.Location = New System.Drawing.Point(320, 246)
        Me.Button_SaveImage.Name = "Button_SaveImage"
        Me.Button_SaveImage.Size = New System.Drawing.Size(120, 30)
        Me.Button_SaveImage.TabIndex = 5
        Me.Button_SaveImage.UseVisualStyleBackColor = True
        Me.Button_SaveImage.Text = "Save Image"
        '
        'chkPanelBack
        '
        Me.chkPanelBack.Location = New System.Drawing.Point(8, 8)
        Me.chkPanelBack.Name = "chkPanelBack"
        Me.chkPanelBack.Size = New System.Drawing.Size(70, 20)
        Me.chkPanelBack.TabIndex = 0
        Me.chkPanelBack.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPanelBack.Checked = True
        Me.chkPanelBack.Text = "Enabled"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Panel2)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 34)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(340, 220)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.Text = "MyButtons over a Panel"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.MyButtonOverPanel1)
        Me.Panel2.Controls.Add(Me.MyButtonOverPanel2)
        Me.Panel2.Controls.Add(Me.MyButtonOverPanel3)
        Me.Panel2.Location = New System.Drawing.Point(16, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(306, 180)
        Me.Panel2.TabIndex = 0
        Me.Panel2.BackColor = System.Drawing.Color.SteelBlue
        '
        'MyButtonOverPanel1
        '
        Me.MyButtonOverPanel1.Location = New System.Drawing.Point(20, 18)
        Me.MyButtonOverPanel1.Name = "MyButtonOverPanel1"
        Me.MyButtonOverPanel1.Size = New System.Drawing.Size(136, 51)
        Me.MyButtonOverPanel1.TabIndex = 0
        Me.MyButtonOverPanel1.BackColor = System.Drawing.Color.Transparent
        Me.MyButtonOverPanel1.Text = "MyButton w/ image"
        '
        'MyButtonOverPanel2
        '
        Me.MyButtonOverPanel2.Location = New System.Drawing.Point(180, 18)
        Me.MyButtonOverPanel2.Name = "MyButtonOverPanel2"
        Me.MyButtonOverPanel2.Size = New System.Drawing.Size(100, 60)
        Me.MyButtonOverPanel2.TabIndex = 1
        Me.MyButtonOverPanel2.BackColor = System.Drawing.Color.Transparent
        Me.MyButtonOverPanel2.Text = "MyButton Side Image"
        '
        'MyButtonOverPanel3
        '
        Me.MyButtonOverPanel3.Location = New System.Drawing.Point(34, 110)
        Me.MyButtonOverPanel3.Name = "MyButtonOverPanel3"
        Me.MyButtonOverPanel3.Size = New System.Drawing.Size(206, 51)
        Me.MyButtonOverPanel3.TabIndex = 2
        Me.MyButtonOverPanel3.BackColor = System.Drawing.Color.Transparent
        Me.MyButtonOverPanel3.Text = "MyButton both Images"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.MyButton10)
        Me.GroupBox8.Controls.Add(Me.MyButton11)
        Me.GroupBox8.Controls.Add(Me.MyButton12)
        Me.GroupBox8.Controls.Add(Me.MyButton13)
        Me.GroupBox8.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(300, 120)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.Text = "GroupBox8"
        '
        'MyButton10
        '
        Me.MyButton10.Corners.UpperLeft = CType(14, Short)
        Me.MyButton10.Corners.UpperRight = CType(14, Short)
        Me.MyButton10.Corners.LowerRight = CType(14, Short)
        Me.MyButton10.Corners.LowerLeft = CType(14, Short)
        Me.MyButton10.Location = New System.Drawing.Point(16, 28)
        Me.MyButton10.Name = "MyButton10"
        Me.MyButton10.Size = New System.Drawing.Size(130, 32)
        Me.MyButton10.TabIndex = 0
        Me.MyButton10.Text = "Open"
        '
        'MyButton11
        '
        Me.MyButton11.Corners.UpperLeft = CType(14, Short)
        Me.MyButton11.Corners.UpperRight = CType(14, Short)
        Me.MyButton11.Corners.LowerRight = CType(14, Short)
        Me.MyButton11.Corners.LowerLeft = CType(14, Short)
        Me.MyButton11.Location = New System.Drawing.Point(156, 28)
        Me.MyButton11.Name = "MyButton11"
        Me.MyButton11.Size = New System.Drawing.Size(130, 32)
        Me.MyButton11.TabIndex = 1
        Me.MyButton11.Text = "Aqua"
        '
        'MyButton12
        '
        Me.MyButton12.Corners.UpperLeft = CType(14, Short)
        Me.MyButton12.Corners.UpperRight = CType(14, Short)
        Me.MyButton12.Corners.LowerRight = CType(14, Short)
        Me.MyButton12.Corners.LowerLeft = CType(14, Short)
        Me.MyButton12.Location = New System.Drawing.Point(16, 72)
        Me.MyButton12.Name = "MyButton12"
        Me.MyButton12.Size = New System.Drawing.Size(130, 32)
        Me.MyButton12.TabIndex = 2
        Me.MyButton12.Text = "Osx"
        '
        'MyButton13
        '
        Me.MyButton13.Corners.UpperLeft = CType(14, Short)
        Me.MyButton13.Corners.UpperRight = CType(14, Short)
        Me.MyButton13.Corners.LowerRight = CType(14, Short)
        Me.MyButton13.Corners.LowerLeft = CType(14, Short)
        Me.MyButton13.Location = New System.Drawing.Point(156, 72)
        Me.MyButton13.Name = "MyButton13"
        Me.MyButton13.Size = New System.Drawing.Size(130, 32)
        Me.MyButton13.TabIndex = 3
        Me.MyButton13.Text = "Open"
        '
        'MyGroupBox1
        '
        Me.MyGroupBox1.Controls.Add(Me.MyButton14)
        Me.MyGroupBox1.Controls.Add(Me.MyButton15)
        Me.MyGroupBox1.Controls.Add(Me.MyButton16)
        Me.MyGroupBox1.Controls.Add(Me.MyButton17)
        Me.MyGroupBox1.Location = New System.Drawing.Point(320, 8)
        Me.MyGroupBox1.Name = "MyGroupBox1"
        Me.MyGroupBox1.Size = New System.Drawing.Size(300, 120)
        Me.MyGroupBox1.TabIndex = 1
        Me.MyGroupBox1.Text = "MyGroupBox1"
        '
        'MyButton14
        '
        Me.MyButton14.Corners.UpperLeft = CType(14, Short)
        Me.MyButton14.Corners.UpperRight = CType(14, Short)
        Me.MyButton14.Corners.LowerRight = CType(14, Short)
        Me.MyButton14.Corners.LowerLeft = CType(14, Short)
        Me.MyButton14.Location = New System.Drawing.Point(16, 28)
        Me.MyButton14.Name = "MyButton14"
        Me.MyButton14.Size = New System.Drawing.Size(130, 32)
        Me.MyButton14.TabIndex = 0
        Me.MyButton14.Text = "Open"
        '
        'MyButton15
        '
        Me.MyButton15.Corners.UpperLeft = CType(14, Short)
        Me.MyButton15.Corners.UpperRight = CType(14, Short)
        Me.MyButton15.Corners.LowerRight = CType(14, Short)
        Me.MyButton15.Corners.LowerLeft = CType(14, Short)
        Me.MyButton15.Location = New System.Drawing.Point(156, 28)
        Me.MyButton15.Name = "MyButton15"
        Me.MyButton15.Size = New System.Drawing.Size(130, 32)
        Me.MyButton15.TabIndex = 1
        Me.MyButton15.Text = "Open"
        '
        'MyButton16
        '
        Me.MyButton16.Corners.UpperLeft = CType(14, Short)
        Me.MyButton16.Corners.UpperRight = CType(14, Short)
        Me.MyButton16.Corners.LowerRight = CType(14, Short)
        Me.MyButton16.Corners.LowerLeft = CType(14, Short)
        Me.MyButton16.Location = New System.Drawing.Point(16, 72)
        Me.MyButton16.Name = "MyButton16"
        Me.MyButton16.Size = New System.Drawing.Size(130, 32)
        Me.MyButton16.TabIndex = 2
        Me.MyButton16.Text = "Aqua"
        '
        'MyButton17
        '
        Me.MyButton17.Corners.UpperLeft = CType(14, Short)
        Me.MyButton17.Corners.UpperRight = CType(14, Short)
        Me.MyButton17.Corners.LowerRight = CType(14, Short)
        Me.MyButton17.Corners.LowerLeft = CType(14, Short)
        Me.MyButton17.Location = New System.Drawing.Point(156, 72)
        Me.MyButton17.Name = "MyButton17"
        Me.MyButton17.Size = New System.Drawing.Size(130, 32)
        Me.MyButton17.TabIndex = 3
        Me.MyButton17.Text = "Osx"
        '
        'MyGroupBox2
        '
        Me.MyGroupBox2.Controls.Add(Me.MyButton18)
        Me.MyGroupBox2.Controls.Add(Me.MyButton19)
        Me.MyGroupBox2.Controls.Add(Me.MyButton20)
        Me.MyGroupBox2.Controls.Add(Me.MyButton21)
        Me.MyGroupBox2.Controls.Add(Me.MyButton22)
        Me.MyGroupBox2.Location = New System.Drawing.Point(8, 140)
        Me.MyGroupBox2.Name = "MyGroupBox2"
        Me.MyGroupBox2.Size = New System.Drawing.Size(612, 80)
        Me.MyGroupBox2.TabIndex = 2
        Me.MyGroupBox2.Text = "MyGroupBox2"
        '
        'MyButton18
        '
        Me.MyButton18.Location = New System.Drawing.Point(12, 30)
        Me.MyButton18.Name = "MyButton18"
        Me.MyButton18.Size = New System.Drawing.Size(110, 32)
        Me.MyButton18.TabIndex = 0
        Me.MyButton18.Text = "MyButton18"
        '
        'MyButton19
        '
        Me.MyButton19.Location = New System.Drawing.Point(130, 30)
        Me.MyButton19.Name = "MyButton19"
        Me.MyButton19.Size = New System.Drawing.Size(110, 32)
        Me.MyButton19.TabIndex = 1
        Me.MyButton19.Text = "MyButton19"
        '
        'MyButton20
        '
        Me.MyButton20.Location = New System.Drawing.Point(248, 30)
        Me.MyButton20.Name = "MyButton20"
        Me.MyButton20.Size = New System.Drawing.Size(110, 32)
        Me.MyButton20.TabIndex = 2
        Me.MyButton20.Text = "MyButton20"
        '
        'MyButton21
        '
        Me.MyButton21.Location = New System.Drawing.Point(366, 30)
        Me.MyButton21.Name = "MyButton21"
        Me.MyButton21.Size = New System.Drawing.Size(110, 32)
        Me.MyButton21.TabIndex = 3
        Me.MyButton21.Text = "MyButton21"
        '
        'MyButton22
        '
        Me.MyButton22.Location = New System.Drawing.Point(484, 30)
        Me.MyButton22.Name = "MyButton22"
        Me.MyButton22.Size = New System.Drawing.Size(110, 32)
        Me.MyButton22.TabIndex = 4
        Me.MyButton22.Text = "MyButton22"
        '
        'chkEnabledExamples
        '
        Me.chkEnabledExamples.Location = New System.Drawing.Point(8, 8)
        Me.chkEnabledExamples.Name = "chkEnabledExamples"
        Me.chkEnabledExamples.Size = New System.Drawing.Size(70, 20)
        Me.chkEnabledExamples.TabIndex = 0
        Me.chkEnabledExamples.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnabledExamples.Checked = True
        Me.chkEnabledExamples.Text = "Enabled"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.MyButtonBB)
        Me.GroupBox6.Controls.Add(Me.MyButtonBob)
        Me.GroupBox6.Controls.Add(Me.MyButtonBubble)
        Me.GroupBox6.Controls.Add(Me.MyButtonDuhMan)
        Me.GroupBox6.Controls.Add(Me.MyButtonJack)
        Me.GroupBox6.Controls.Add(Me.MyButtonHHG)
        Me.GroupBox6.Controls.Add(Me.MyButtonGDExit)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 34)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(600, 260)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.Text = "Examples of MyButtons with Side Images"
        '
        'MyButtonBB
        '
        Me.MyButtonBB.Location = New System.Drawing.Point(16, 24)
        Me.MyButtonBB.Name = "MyButtonBB"
        Me.MyButtonBB.Size = New System.Drawing.Size(180, 60)
        Me.MyButtonBB.TabIndex = 0
        Me.MyButtonBB.Text = "Memory Lane"
        '
        'MyButtonBob
        '
        Me.MyButtonBob.Location = New System.Drawing.Point(210, 24)
        Me.MyButtonBob.Name = "MyButtonBob"
        Me.MyButtonBob.Size = New System.Drawing.Size(180, 60)
        Me.MyButtonBob.TabIndex = 1
        Me.MyButtonBob.Text = "Sponge Bob"
        '
        'MyButtonBubble
        '
        Me.MyButtonBubble.Location = New System.Drawing.Point(404, 24)
        Me.MyButtonBubble.Name = "MyButtonBubble"
        Me.MyButtonBubble.Size = New System.Drawing.Size(110, 70)
        Me.MyButtonBubble.TabIndex = 2
        Me.MyButtonBubble.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.MyButtonBubble.Text = "Bubble"
        '
        'MyButtonDuhMan
        '
        Me.MyButtonDuhMan.Location = New System.Drawing.Point(16, 110)
        Me.MyButtonDuhMan.Name = "MyButtonDuhMan"
        Me.MyButtonDuhMan.Size = New System.Drawing.Size(180, 60)
        Me.MyButtonDuhMan.TabIndex = 3
        Me.MyButtonDuhMan.Text = "Starman Homer"
        '
        'MyButtonJack
        '
        Me.MyButtonJack.Location = New System.Drawing.Point(210, 110)
        Me.MyButtonJack.Name = "MyButtonJack"
        Me.MyButtonJack.Size = New System.Drawing.Size(140, 40)
        Me.MyButtonJack.TabIndex = 4
        Me.MyButtonJack.Text = "Jack"
        '
        'MyButtonHHG
        '
        Me.MyButtonHHG.Location = New System.Drawing.Point(16, 190)
        Me.MyButtonHHG.Name = "MyButtonHHG"
        Me.MyButtonHHG.Size = New System.Drawing.Size(200, 56)
        Me.MyButtonHHG.TabIndex = 5
        Me.MyButtonHHG.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.MyButtonHHG.Text = "Don't Panic!"
        '
        'MyButtonGDExit
        '
        Me.MyButtonGDExit.Location = New System.Drawing.Point(404, 180)
        Me.MyButtonGDExit.Name = "MyButtonGDExit"
        Me.MyButtonGDExit.Size = New System.Drawing.Size(160, 60)
        Me.MyButtonGDExit.TabIndex = 6
        Me.MyButtonGDExit.Text = "Gonzo Diver EXIT"
        '
        'MyListView1
        '
        Me.MyListView1.Location = New System.Drawing.Point(8, 8)
        Me.MyListView1.Name = "MyListView1"
        Me.MyListView1.Size = New System.Drawing.Size(360, 300)
        Me.MyListView1.TabIndex = 0
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(380, 12)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(300, 16)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "Bins, sampling and pulse polarity"
        '
        'cmb_Bins
        '
        Me.cmb_Bins.Items.AddRange(New Object() {"64", "128", "256", "512", "1024"})
        Me.cmb_Bins.Location = New System.Drawing.Point(380, 36)
        Me.cmb_Bins.Name = "cmb_Bins"
        Me.cmb_Bins.Size = New System.Drawing.Size(140, 22)
        Me.cmb_Bins.TabIndex = 2
        Me.cmb_Bins.ArrowButtonColor = System.Drawing.Color.Transparent
        Me.cmb_Bins.ArrowColor = System.Drawing.Color.DarkGray
        Me.cmb_Bins.BackColor = System.Drawing.Color.FloralWhite
        Me.cmb_Bins.BackColor_Focused = System.Drawing.Color.FloralWhite
        Me.cmb_Bins.BackColor_Over = System.Drawing.Color.Moccasin
        Me.cmb_Bins.BorderColor = System.Drawing.Color.DarkGray
        Me.cmb_Bins.BorderSize = 1
        Me.cmb_Bins.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmb_Bins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Bins.DropDown_BackColor = System.Drawing.Color.Cornsilk
        Me.cmb_Bins.DropDown_BackSelected = System.Drawing.Color.Moccasin
        Me.cmb_Bins.DropDown_BorderColor = System.Drawing.Color.Cornsilk
        Me.cmb_Bins.DropDown_ForeColor = System.Drawing.Color.Black
        Me.cmb_Bins.DropDown_ForeSelected = System.Drawing.Color.Black
        Me.cmb_Bins.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmb_Bins.ShadowColor = System.Drawing.Color.LightGray
        '
        'cmb_Sampling
        '
        Me.cmb_Sampling.Items.AddRange(New Object() {"11025", "22050", "44100", "48000"})
        Me.cmb_Sampling.Location = New System.Drawing.Point(380, 66)
        Me.cmb_Sampling.Name = "cmb_Sampling"
        Me.cmb_Sampling.Size = New System.Drawing.Size(140, 22)
        Me.cmb_Sampling.TabIndex = 3
        Me.cmb_Sampling.ArrowButtonColor = System.Drawing.Color.Transparent
        Me.cmb_Sampling.ArrowColor = System.Drawing.Color.DarkGray
        Me.cmb_Sampling.BackColor = System.Drawing.Color.FloralWhite
        Me.cmb_Sampling.BackColor_Focused = System.Drawing.Color.FloralWhite
        Me.cmb_Sampling.BackColor_Over = System.Drawing.Color.Moccasin
        Me.cmb_Sampling.BorderColor = System.Drawing.Color.DarkGray
        Me.cmb_Sampling.BorderSize = 1
        Me.cmb_Sampling.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmb_Sampling.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Sampling.DropDown_BackColor = System.Drawing.Color.Cornsilk
        Me.cmb_Sampling.DropDown_BackSelected = System.Drawing.Color.Moccasin
        Me.cmb_Sampling.DropDown_BorderColor = System.Drawing.Color.Cornsilk
        Me.cmb_Sampling.DropDown_ForeColor = System.Drawing.Color.Black
        Me.cmb_Sampling.DropDown_ForeSelected = System.Drawing.Color.Black
        Me.cmb_Sampling.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmb_Sampling.ShadowColor = System.Drawing.Color.LightGray
        '
        'cmb_PulsePolarity
        '
        Me.cmb_PulsePolarity.Items.AddRange(New Object() {"Positive", "Negative", "Both"})
        Me.cmb_PulsePolarity.Location = New System.Drawing.Point(380, 96)
        Me.cmb_PulsePolarity.Name = "cmb_PulsePolarity"
        Me.cmb_PulsePolarity.Size = New System.Drawing.Size(140, 22)
        Me.cmb_PulsePolarity.TabIndex = 4
        Me.cmb_PulsePolarity.ArrowButtonColor = System.Drawing.Color.Transparent
        Me.cmb_PulsePolarity.ArrowColor = System.Drawing.Color.DarkGray
        Me.cmb_PulsePolarity.BackColor = System.Drawing.Color.FloralWhite
        Me.cmb_PulsePolarity.BackColor_Focused = System.Drawing.Color.FloralWhite
        Me.cmb_PulsePolarity.BackColor_Over = System.Drawing.Color.Moccasin
        Me.cmb_PulsePolarity.BorderColor = System.Drawing.Color.DarkGray
        Me.cmb_PulsePolarity.BorderSize = 1
        Me.cmb_PulsePolarity.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmb_PulsePolarity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_PulsePolarity.DropDown_BackColor = System.Drawing.Color.Cornsilk
        Me.cmb_PulsePolarity.DropDown_BackSelected = System.Drawing.Color.Moccasin
        Me.cmb_PulsePolarity.DropDown_BorderColor = System.Drawing.Color.Cornsilk
        Me.cmb_PulsePolarity.DropDown_ForeColor = System.Drawing.Color.Black
        Me.cmb_PulsePolarity.DropDown_ForeSelected = System.Drawing.Color.Black
        Me.cmb_PulsePolarity.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmb_PulsePolarity.ShadowColor = System.Drawing.Color.LightGray
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(380, 140)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(200, 20)
        Me.TextBox1.TabIndex = 5
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(380, 170)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(200, 20)
        Me.TextBox2.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(16, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(160, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Light"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(216, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(160, 16)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Dark"
        '
        'MyComboBox1
        '
        Me.MyComboBox1.Items.AddRange(New Object() {"Item 1", "Item 2", "Item 3", "Item 4", "Item 5"})
        Me.MyComboBox1.Location = New System.Drawing.Point(16, 36)
        Me.MyComboBox1.Name = "MyComboBox1"
        Me.MyComboBox1.Size = New System.Drawing.Size(170, 22)
        Me.MyComboBox1.TabIndex = 2
        Me.MyComboBox1.ArrowButtonColor = System.Drawing.Color.Transparent
        Me.MyComboBox1.ArrowColor = System.Drawing.Color.DarkGray
        Me.MyComboBox1.BackColor = System.Drawing.Color.FloralWhite
        Me.MyComboBox1.BackColor_Focused = System.Drawing.Color.FloralWhite
        Me.MyComboBox1.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyComboBox1.BorderColor = System.Drawing.Color.DarkGray
        Me.MyComboBox1.BorderSize = 1
        Me.MyComboBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.MyComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox1.DropDown_BackColor = System.Drawing.Color.Cornsilk
        Me.MyComboBox1.DropDown_BackSelected = System.Drawing.Color.Moccasin
        Me.MyComboBox1.DropDown_BorderColor = System.Drawing.Color.Cornsilk
        Me.MyComboBox1.DropDown_ForeColor = System.Drawing.Color.Black
        Me.MyComboBox1.DropDown_ForeSelected = System.Drawing.Color.Black
        Me.MyComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MyComboBox1.ShadowColor = System.Drawing.Color.LightGray
        '
        'MyComboBox2
        '
        Me.MyComboBox2.Items.AddRange(New Object() {"Item 1", "Item 2", "Item 3", "Item 4", "Item 5"})
        Me.MyComboBox2.Location = New System.Drawing.Point(16, 70)
        Me.MyComboBox2.Name = "MyComboBox2"
        Me.MyComboBox2.Size = New System.Drawing.Size(170, 22)
        Me.MyComboBox2.TabIndex = 3
        Me.MyComboBox2.ArrowButtonColor = System.Drawing.Color.Transparent
        Me.MyComboBox2.ArrowColor = System.Drawing.Color.DarkGray
        Me.MyComboBox2.BackColor = System.Drawing.Color.FloralWhite
        Me.MyComboBox2.BackColor_Focused = System.Drawing.Color.FloralWhite
        Me.MyComboBox2.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyComboBox2.BorderColor = System.Drawing.Color.DarkGray
        Me.MyComboBox2.BorderSize = 1
        Me.MyComboBox2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.MyComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox2.DropDown_BackColor = System.Drawing.Color.Cornsilk
        Me.MyComboBox2.DropDown_BackSelected = System.Drawing.Color.Moccasin
        Me.MyComboBox2.DropDown_BorderColor = System.Drawing.Color.Cornsilk
        Me.MyComboBox2.DropDown_ForeColor = System.Drawing.Color.Black
        Me.MyComboBox2.DropDown_ForeSelected = System.Drawing.Color.Black
        Me.MyComboBox2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MyComboBox2.ShadowColor = System.Drawing.Color.LightGray
        '
        'MyComboBox3
        '
        Me.MyComboBox3.Items.AddRange(New Object() {"Item 1", "Item 2", "Item 3", "Item 4", "Item 5"})
        Me.MyComboBox3.Location = New System.Drawing.Point(16, 104)
        Me.MyComboBox3.Name = "MyComboBox3"
        Me.MyComboBox3.Size = New System.Drawing.Size(170, 22)
        Me.MyComboBox3.TabIndex = 4
        Me.MyComboBox3.ArrowButtonColor = System.Drawing.Color.Transparent
        Me.MyComboBox3.ArrowColor = System.Drawing.Color.DarkGray
        Me.MyComboBox3.BackColor = System.Drawing.Color.FloralWhite
        Me.MyComboBox3.BackColor_Focused = System.Drawing.Color.FloralWhite
        Me.MyComboBox3.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyComboBox3.BorderColor = System.Drawing.Color.DarkGray
        Me.MyComboBox3.BorderSize = 3
        Me.MyComboBox3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.MyComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox3.DropDown_BackColor = System.Drawing.Color.Cornsilk
        Me.MyComboBox3.DropDown_BackSelected = System.Drawing.Color.Moccasin
        Me.MyComboBox3.DropDown_BorderColor = System.Drawing.Color.Cornsilk
        Me.MyComboBox3.DropDown_ForeColor = System.Drawing.Color.Black
        Me.MyComboBox3.DropDown_ForeSelected = System.Drawing.Color.Black
        Me.MyComboBox3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MyComboBox3.ShadowColor = System.Drawing.Color.LightGray
        '
        'MyComboBox4
        '
        Me.MyComboBox4.Items.AddRange(New Object() {"Item 1", "Item 2", "Item 3", "Item 4", "Item 5"})
        Me.MyComboBox4.Location = New System.Drawing.Point(16, 138)
        Me.MyComboBox4.Name = "MyComboBox4"
        Me.MyComboBox4.Size = New System.Drawing.Size(170, 22)
        Me.MyComboBox4.TabIndex = 5
        Me.MyComboBox4.ArrowButtonColor = System.Drawing.Color.Transparent
        Me.MyComboBox4.ArrowColor = System.Drawing.Color.DarkGray
        Me.MyComboBox4.BackColor = System.Drawing.Color.FloralWhite
        Me.MyComboBox4.BackColor_Focused = System.Drawing.Color.FloralWhite
        Me.MyComboBox4.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyComboBox4.BorderColor = System.Drawing.Color.DarkGray
        Me.MyComboBox4.BorderSize = 3
        Me.MyComboBox4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.MyComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox4.DropDown_BackColor = System.Drawing.Color.Cornsilk
        Me.MyComboBox4.DropDown_BackSelected = System.Drawing.Color.Moccasin
        Me.MyComboBox4.DropDown_BorderColor = System.Drawing.Color.Cornsilk
        Me.MyComboBox4.DropDown_ForeColor = System.Drawing.Color.Black
        Me.MyComboBox4.DropDown_ForeSelected = System.Drawing.Color.Black
        Me.MyComboBox4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MyComboBox4.ShadowColor = System.Drawing.Color.LightGray
        '
        'MyComboBox5
        '
        Me.MyComboBox5.Items.AddRange(New Object() {"Item 1", "Item 2", "Item 3", "Item 4", "Item 5"})
        Me.MyComboBox5.Location = New System.Drawing.Point(216, 36)
        Me.MyComboBox5.Name = "MyComboBox5"
        Me.MyComboBox5.Size = New System.Drawing.Size(170, 22)
        Me.MyComboBox5.TabIndex = 6
        Me.MyComboBox5.ArrowButtonColor = System.Drawing.Color.Blue
        Me.MyComboBox5.ArrowColor = System.Drawing.Color.Gold
        Me.MyComboBox5.BackColor = System.Drawing.Color.MidnightBlue
        Me.MyComboBox5.BackColor_Focused = System.Drawing.Color.Blue
        Me.MyComboBox5.BackColor_Over = System.Drawing.Color.Navy
        Me.MyComboBox5.BorderColor = System.Drawing.Color.LawnGreen
        Me.MyComboBox5.BorderSize = 1
        Me.MyComboBox5.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.MyComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox5.DropDown_BackColor = System.Drawing.Color.MidnightBlue
        Me.MyComboBox5.DropDown_BackSelected = System.Drawing.Color.RoyalBlue
        Me.MyComboBox5.DropDown_BorderColor = System.Drawing.Color.Cornsilk
        Me.MyComboBox5.DropDown_ForeColor = System.Drawing.Color.Gold
        Me.MyComboBox5.DropDown_ForeSelected = System.Drawing.Color.White
        Me.MyComboBox5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MyComboBox5.ForeColor = System.Drawing.Color.Gold
        Me.MyComboBox5.ShadowColor = System.Drawing.Color.LightGray
        '
        'MyComboBox6
        '
        Me.MyComboBox6.Items.AddRange(New Object() {"Item 1", "Item 2", "Item 3", "Item 4", "Item 5"})
        Me.MyComboBox6.Location = New System.Drawing.Point(216, 70)
        Me.MyComboBox6.Name = "MyComboBox6"
        Me.MyComboBox6.Size = New System.Drawing.Size(170, 22)
        Me.MyComboBox6.TabIndex = 7
        Me.MyComboBox6.ArrowButtonColor = System.Drawing.Color.Blue
        Me.MyComboBox6.ArrowColor = System.Drawing.Color.Gold
        Me.MyComboBox6.BackColor = System.Drawing.Color.MidnightBlue
        Me.MyComboBox6.BackColor_Focused = System.Drawing.Color.Blue
        Me.MyComboBox6.BackColor_Over = System.Drawing.Color.Navy
        Me.MyComboBox6.BorderColor = System.Drawing.Color.LawnGreen
        Me.MyComboBox6.BorderSize = 1
        Me.MyComboBox6.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.MyComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox6.DropDown_BackColor = System.Drawing.Color.MidnightBlue
        Me.MyComboBox6.DropDown_BackSelected = System.Drawing.Color.RoyalBlue
        Me.MyComboBox6.DropDown_BorderColor = System.Drawing.Color.Cornsilk
        Me.MyComboBox6.DropDown_ForeColor = System.Drawing.Color.Gold
        Me.MyComboBox6.DropDown_ForeSelected = System.Drawing.Color.White
        Me.MyComboBox6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MyComboBox6.ForeColor = System.Drawing.Color.Gold
        Me.MyComboBox6.ShadowColor = System.Drawing.Color.LightGray
        '
        'MyComboBox7
        '
        Me.MyComboBox7.Items.AddRange(New Object() {"Item 1", "Item 2", "Item 3", "Item 4", "Item 5"})
        Me.MyComboBox7.Location = New System.Drawing.Point(216, 104)
        Me.MyComboBox7.Name = "MyComboBox7"
        Me.MyComboBox7.Size = New System.Drawing.Size(170, 22)
        Me.MyComboBox7.TabIndex = 8
        Me.MyComboBox7.ArrowButtonColor = System.Drawing.Color.Blue
        Me.MyComboBox7.ArrowColor = System.Drawing.Color.Gold
        Me.MyComboBox7.BackColor = System.Drawing.Color.MidnightBlue
        Me.MyComboBox7.BackColor_Focused = System.Drawing.Color.Blue
        Me.MyComboBox7.BackColor_Over = System.Drawing.Color.Navy
        Me.MyComboBox7.BorderColor = System.Drawing.Color.LawnGreen
        Me.MyComboBox7.BorderSize = 3
        Me.MyComboBox7.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.MyComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox7.DropDown_BackColor = System.Drawing.Color.MidnightBlue
        Me.MyComboBox7.DropDown_BackSelected = System.Drawing.Color.RoyalBlue
        Me.MyComboBox7.DropDown_BorderColor = System.Drawing.Color.Cornsilk
        Me.MyComboBox7.DropDown_ForeColor = System.Drawing.Color.Gold
        Me.MyComboBox7.DropDown_ForeSelected = System.Drawing.Color.White
        Me.MyComboBox7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MyComboBox7.ForeColor = System.Drawing.Color.Gold
        Me.MyComboBox7.ShadowColor = System.Drawing.Color.LightGray
        '
        'MyComboBox8
        '
        Me.MyComboBox8.Items.AddRange(New Object() {"Item 1", "Item 2", "Item 3", "Item 4", "Item 5"})
        Me.MyComboBox8.Location = New System.Drawing.Point(216, 138)
        Me.MyComboBox8.Name = "MyComboBox8"
        Me.MyComboBox8.Size = New System.Drawing.Size(170, 22)
        Me.MyComboBox8.TabIndex = 9
        Me.MyComboBox8.ArrowButtonColor = System.Drawing.Color.Blue
        Me.MyComboBox8.ArrowColor = System.Drawing.Color.Gold
        Me.MyComboBox8.BackColor = System.Drawing.Color.MidnightBlue
        Me.MyComboBox8.BackColor_Focused = System.Drawing.Color.Blue
        Me.MyComboBox8.BackColor_Over = System.Drawing.Color.Navy
        Me.MyComboBox8.BorderColor = System.Drawing.Color.LawnGreen
        Me.MyComboBox8.BorderSize = 3
        Me.MyComboBox8.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.MyComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox8.DropDown_BackColor = System.Drawing.Color.MidnightBlue
        Me.MyComboBox8.DropDown_BackSelected = System.Drawing.Color.RoyalBlue
        Me.MyComboBox8.DropDown_BorderColor = System.Drawing.Color.Cornsilk
        Me.MyComboBox8.DropDown_ForeColor = System.Drawing.Color.Gold
        Me.MyComboBox8.DropDown_ForeSelected = System.Drawing.Color.White
        Me.MyComboBox8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MyComboBox8.ForeColor = System.Drawing.Color.Gold
        Me.MyComboBox8.ShadowColor = System.Drawing.Color.LightGray
        '
        'GroupBox_Language
        '
        Me.GroupBox_Language.Controls.Add(Me.Label10)
        Me.GroupBox_Language.Controls.Add(Me.ComboBox_Language)
        Me.GroupBox_Language.Location = New System.Drawing.Point(420, 12)
        Me.GroupBox_Language.Name = "GroupBox_Language"
        Me.GroupBox_Language.Size = New System.Drawing.Size(220, 80)
        Me.GroupBox_Language.TabIndex = 10
        Me.GroupBox_Language.Text = "Language"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 16)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Language"
        '
        'ComboBox_Language
        '
        Me.ComboBox_Language.Items.AddRange(New Object() {"English", "Italiano", "Deutsch"})
        Me.ComboBox_Language.Location = New System.Drawing.Point(76, 22)
        Me.ComboBox_Language.Name = "ComboBox_Language"
        Me.ComboBox_Language.Size = New System.Drawing.Size(130, 22)
        Me.ComboBox_Language.TabIndex = 1
        Me.ComboBox_Language.ArrowButtonColor = System.Drawing.Color.Transparent
        Me.ComboBox_Language.ArrowColor = System.Drawing.Color.DarkGray
        Me.ComboBox_Language.BackColor = System.Drawing.Color.FloralWhite
        Me.ComboBox_Language.BackColor_Focused = System.Drawing.Color.FloralWhite
        Me.ComboBox_Language.BackColor_Over = System.Drawing.Color.Moccasin
        Me.ComboBox_Language.BorderColor = System.Drawing.Color.DarkGray
        Me.ComboBox_Language.BorderSize = 1
        Me.ComboBox_Language.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBox_Language.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Language.DropDown_BackColor = System.Drawing.Color.Cornsilk
        Me.ComboBox_Language.DropDown_BackSelected = System.Drawing.Color.Moccasin
        Me.ComboBox_Language.DropDown_BorderColor = System.Drawing.Color.Cornsilk
        Me.ComboBox_Language.DropDown_ForeColor = System.Drawing.Color.Black
        Me.ComboBox_Language.DropDown_ForeSelected = System.Drawing.Color.Black
        Me.ComboBox_Language.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox_Language.ShadowColor = System.Drawing.Color.LightGray
        '
        'CheckBox_EnableTextBoxes
        '
        Me.CheckBox_EnableTextBoxes.Location = New System.Drawing.Point(8, 8)
        Me.CheckBox_EnableTextBoxes.Name = "CheckBox_EnableTextBoxes"
        Me.CheckBox_EnableTextBoxes.Size = New System.Drawing.Size(70, 20)
        Me.CheckBox_EnableTextBoxes.TabIndex = 0
        Me.CheckBox_EnableTextBoxes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_EnableTextBoxes.Checked = True
        Me.CheckBox_EnableTextBoxes.Text = "Enabled"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label2)
        Me.GroupBox9.Controls.Add(Me.MyTextBox1)
        Me.GroupBox9.Controls.Add(Me.Label3)
        Me.GroupBox9.Controls.Add(Me.MyTextBox2)
        Me.GroupBox9.Controls.Add(Me.Label4)
        Me.GroupBox9.Controls.Add(Me.MyTextBox3)
        Me.GroupBox9.Location = New System.Drawing.Point(8, 34)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(220, 110)
        Me.GroupBox9.TabIndex = 1
        Me.GroupBox9.Text = "Integers"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "0 to 100"
        '
        'MyTextBox1
        '
        Me.MyTextBox1.Location = New System.Drawing.Point(130, 24)
        Me.MyTextBox1.Name = "MyTextBox1"
        Me.MyTextBox1.Size = New System.Drawing.Size(50, 16)
        Me.MyTextBox1.TabIndex = 1
        Me.MyTextBox1.ArrowsIncrement = 1
        Me.MyTextBox1.BackColor = System.Drawing.Color.MintCream
        Me.MyTextBox1.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyTextBox1.Decimals = 0
        Me.MyTextBox1.Increment = 1
        Me.MyTextBox1.MaxValue = 100
        Me.MyTextBox1.MinValue = 0
        Me.MyTextBox1.NumericValue = 50
        Me.MyTextBox1.RectangleColor = System.Drawing.Color.PowderBlue
        Me.MyTextBox1.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.MyTextBox1.ShadowColor = System.Drawing.Color.LightGray
        Me.MyTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MyTextBox1.Text = "50"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "-10 to 10"
        '
        'MyTextBox2
        '
        Me.MyTextBox2.Location = New System.Drawing.Point(130, 50)
        Me.MyTextBox2.Name = "MyTextBox2"
        Me.MyTextBox2.Size = New System.Drawing.Size(50, 16)
        Me.MyTextBox2.TabIndex = 3
        Me.MyTextBox2.ArrowsIncrement = 1
        Me.MyTextBox2.BackColor = System.Drawing.Color.MintCream
        Me.MyTextBox2.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyTextBox2.Decimals = 0
        Me.MyTextBox2.Increment = 1
        Me.MyTextBox2.MaxValue = 10
        Me.MyTextBox2.MinValue = -10
        Me.MyTextBox2.NumericValue = 0
        Me.MyTextBox2.RectangleColor = System.Drawing.Color.PowderBlue
        Me.MyTextBox2.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.MyTextBox2.ShadowColor = System.Drawing.Color.LightGray
        Me.MyTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MyTextBox2.Text = "0"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "1 to 999"
        '
        'MyTextBox3
        '
        Me.MyTextBox3.Location = New System.Drawing.Point(130, 76)
        Me.MyTextBox3.Name = "MyTextBox3"
        Me.MyTextBox3.Size = New System.Drawing.Size(50, 16)
        Me.MyTextBox3.TabIndex = 5
        Me.MyTextBox3.ArrowsIncrement = 1
        Me.MyTextBox3.BackColor = System.Drawing.Color.MintCream
        Me.MyTextBox3.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyTextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyTextBox3.Decimals = 0
        Me.MyTextBox3.Increment = 1
        Me.MyTextBox3.MaxValue = 999
        Me.MyTextBox3.MinValue = 1
        Me.MyTextBox3.NumericValue = 1
        Me.MyTextBox3.RectangleColor = System.Drawing.Color.PowderBlue
        Me.MyTextBox3.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.MyTextBox3.ShadowColor = System.Drawing.Color.LightGray
        Me.MyTextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MyTextBox3.Text = "1"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label14)
        Me.GroupBox10.Controls.Add(Me.Label5)
        Me.GroupBox10.Controls.Add(Me.MyTextBox4)
        Me.GroupBox10.Controls.Add(Me.Label6)
        Me.GroupBox10.Controls.Add(Me.MyTextBox5)
        Me.GroupBox10.Controls.Add(Me.Label7)
        Me.GroupBox10.Controls.Add(Me.MyTextBox6)
        Me.GroupBox10.Controls.Add(Me.Label11)
        Me.GroupBox10.Controls.Add(Me.MyTextBox7)
        Me.GroupBox10.Controls.Add(Me.Label12)
        Me.GroupBox10.Controls.Add(Me.MyTextBox8)
        Me.GroupBox10.Controls.Add(Me.Label13)
        Me.GroupBox10.Controls.Add(Me.MyTextBox9)
        Me.GroupBox10.Location = New System.Drawing.Point(236, 34)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(400, 110)
        Me.GroupBox10.TabIndex = 2
        Me.GroupBox10.Text = "Decimals"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(10, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(380, 16)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Two decimals from 0 to 1; one decimal from 0 to 50"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 16)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Value 1"
        '
        'MyTextBox4
        '
        Me.MyTextBox4.Location = New System.Drawing.Point(80, 40)
        Me.MyTextBox4.Name = "MyTextBox4"
        Me.MyTextBox4.Size = New System.Drawing.Size(50, 16)
        Me.MyTextBox4.TabIndex = 2
        Me.MyTextBox4.ArrowsIncrement = 0.1
        Me.MyTextBox4.BackColor = System.Drawing.Color.MintCream
        Me.MyTextBox4.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyTextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyTextBox4.Decimals = 2
        Me.MyTextBox4.Increment = 0.01
        Me.MyTextBox4.MaxValue = 1
        Me.MyTextBox4.MinValue = 0
        Me.MyTextBox4.NumericValue = 0.5
        Me.MyTextBox4.RectangleColor = System.Drawing.Color.PowderBlue
        Me.MyTextBox4.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.MyTextBox4.ShadowColor = System.Drawing.Color.LightGray
        Me.MyTextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MyTextBox4.Text = "0.50"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 16)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Value 2"
        '
        'MyTextBox5
        '
        Me.MyTextBox5.Location = New System.Drawing.Point(80, 62)
        Me.MyTextBox5.Name = "MyTextBox5"
        Me.MyTextBox5.Size = New System.Drawing.Size(50, 16)
        Me.MyTextBox5.TabIndex = 4
        Me.MyTextBox5.ArrowsIncrement = 0.1
        Me.MyTextBox5.BackColor = System.Drawing.Color.MintCream
        Me.MyTextBox5.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyTextBox5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyTextBox5.Decimals = 2
        Me.MyTextBox5.Increment = 0.01
        Me.MyTextBox5.MaxValue = 1
        Me.MyTextBox5.MinValue = 0
        Me.MyTextBox5.NumericValue = 0.5
        Me.MyTextBox5.RectangleColor = System.Drawing.Color.PowderBlue
        Me.MyTextBox5.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.MyTextBox5.ShadowColor = System.Drawing.Color.LightGray
        Me.MyTextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MyTextBox5.Text = "0.50"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(10, 84)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 16)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Value 3"
        '
        'MyTextBox6
        '
        Me.MyTextBox6.Location = New System.Drawing.Point(80, 84)
        Me.MyTextBox6.Name = "MyTextBox6"
        Me.MyTextBox6.Size = New System.Drawing.Size(50, 16)
        Me.MyTextBox6.TabIndex = 6
        Me.MyTextBox6.ArrowsIncrement = 0.1
        Me.MyTextBox6.BackColor = System.Drawing.Color.MintCream
        Me.MyTextBox6.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyTextBox6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyTextBox6.Decimals = 2
        Me.MyTextBox6.Increment = 0.01
        Me.MyTextBox6.MaxValue = 1
        Me.MyTextBox6.MinValue = 0
        Me.MyTextBox6.NumericValue = 0.5
        Me.MyTextBox6.RectangleColor = System.Drawing.Color.PowderBlue
        Me.MyTextBox6.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.MyTextBox6.ShadowColor = System.Drawing.Color.LightGray
        Me.MyTextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MyTextBox6.Text = "0.50"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(200, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 16)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Value 4"
        '
        'MyTextBox7
        '
        Me.MyTextBox7.Location = New System.Drawing.Point(270, 40)
        Me.MyTextBox7.Name = "MyTextBox7"
        Me.MyTextBox7.Size = New System.Drawing.Size(50, 16)
        Me.MyTextBox7.TabIndex = 8
        Me.MyTextBox7.ArrowsIncrement = 1
        Me.MyTextBox7.BackColor = System.Drawing.Color.MintCream
        Me.MyTextBox7.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyTextBox7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyTextBox7.Decimals = 1
        Me.MyTextBox7.Increment = 0.1
        Me.MyTextBox7.MaxValue = 50
        Me.MyTextBox7.MinValue = 0
        Me.MyTextBox7.NumericValue = 20
        Me.MyTextBox7.RectangleColor = System.Drawing.Color.PowderBlue
        Me.MyTextBox7.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.MyTextBox7.ShadowColor = System.Drawing.Color.LightGray
        Me.MyTextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MyTextBox7.Text = "20.0"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(200, 62)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 16)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "Value 5"
        '
        'MyTextBox8
        '
        Me.MyTextBox8.Location = New System.Drawing.Point(270, 62)
        Me.MyTextBox8.Name = "MyTextBox8"
        Me.MyTextBox8.Size = New System.Drawing.Size(50, 16)
        Me.MyTextBox8.TabIndex = 10
        Me.MyTextBox8.ArrowsIncrement = 1
        Me.MyTextBox8.BackColor = System.Drawing.Color.MintCream
        Me.MyTextBox8.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyTextBox8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyTextBox8.Decimals = 1
        Me.MyTextBox8.Increment = 0.1
        Me.MyTextBox8.MaxValue = 50
        Me.MyTextBox8.MinValue = 0
        Me.MyTextBox8.NumericValue = 20
        Me.MyTextBox8.RectangleColor = System.Drawing.Color.PowderBlue
        Me.MyTextBox8.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.MyTextBox8.ShadowColor = System.Drawing.Color.LightGray
        Me.MyTextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MyTextBox8.Text = "20.0"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(200, 84)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(60, 16)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Value 6"
        '
        'MyTextBox9
        '
        Me.MyTextBox9.Location = New System.Drawing.Point(270, 84)
        Me.MyTextBox9.Name = "MyTextBox9"
        Me.MyTextBox9.Size = New System.Drawing.Size(50, 16)
        Me.MyTextBox9.TabIndex = 12
        Me.MyTextBox9.ArrowsIncrement = 1
        Me.MyTextBox9.BackColor = System.Drawing.Color.MintCream
        Me.MyTextBox9.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyTextBox9.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyTextBox9.Decimals = 1
        Me.MyTextBox9.Increment = 0.1
        Me.MyTextBox9.MaxValue = 50
        Me.MyTextBox9.MinValue = 0
        Me.MyTextBox9.NumericValue = 20
        Me.MyTextBox9.RectangleColor = System.Drawing.Color.PowderBlue
        Me.MyTextBox9.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.MyTextBox9.ShadowColor = System.Drawing.Color.LightGray
        Me.MyTextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MyTextBox9.Text = "20.0"
        '
        'MyGroupBox4
        '
        Me.MyGroupBox4.Controls.Add(Me.Label15)
        Me.MyGroupBox4.Controls.Add(Me.TextBox_CenterX)
        Me.MyGroupBox4.Controls.Add(Me.Label20)
        Me.MyGroupBox4.Controls.Add(Me.TextBox_Down_CenterX)
        Me.MyGroupBox4.Controls.Add(Me.Label16)
        Me.MyGroupBox4.Controls.Add(Me.TextBox_CenterY)
        Me.MyGroupBox4.Controls.Add(Me.Label21)
        Me.MyGroupBox4.Controls.Add(Me.TextBox_Down_CenterY)
        Me.MyGroupBox4.Controls.Add(Me.Label17)
        Me.MyGroupBox4.Controls.Add(Me.TextBox_FocusX)
        Me.MyGroupBox4.Controls.Add(Me.Label22)
        Me.MyGroupBox4.Controls.Add(Me.TextBox_Down_FocusX)
        Me.MyGroupBox4.Controls.Add(Me.Label18)
        Me.MyGroupBox4.Controls.Add(Me.TextBox_FocusY)
        Me.MyGroupBox4.Controls.Add(Me.Label23)
        Me.MyGroupBox4.Controls.Add(Me.TextBox_Down_FocusY)
        Me.MyGroupBox4.Location = New System.Drawing.Point(8, 150)
        Me.MyGroupBox4.Name = "MyGroupBox4"
        Me.MyGroupBox4.Size = New System.Drawing.Size(300, 140)
        Me.MyGroupBox4.TabIndex = 3
        Me.MyGroupBox4.Text = "Focal points (up / down)"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(10, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(70, 16)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Center X"
        '
        'TextBox_CenterX
        '
        Me.TextBox_CenterX.Location = New System.Drawing.Point(84, 24)
        Me.TextBox_CenterX.Name = "TextBox_CenterX"
        Me.TextBox_CenterX.Size = New System.Drawing.Size(50, 16)
        Me.TextBox_CenterX.TabIndex = 1
        Me.TextBox_CenterX.ArrowsIncrement = 0.1
        Me.TextBox_CenterX.BackColor = System.Drawing.Color.MintCream
        Me.TextBox_CenterX.BackColor_Over = System.Drawing.Color.Moccasin
        Me.TextBox_CenterX.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_CenterX.Decimals = 2
        Me.TextBox_CenterX.Increment = 0.01
        Me.TextBox_CenterX.MaxValue = 1
        Me.TextBox_CenterX.MinValue = 0
        Me.TextBox_CenterX.NumericValue = 0.5
        Me.TextBox_CenterX.RectangleColor = System.Drawing.Color.PowderBlue
        Me.TextBox_CenterX.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.TextBox_CenterX.ShadowColor = System.Drawing.Color.LightGray
        Me.TextBox_CenterX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox_CenterX.Text = "0.50"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(150, 24)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(70, 16)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "Center X"
        '
        'TextBox_Down_CenterX
        '
        Me.TextBox_Down_CenterX.Location = New System.Drawing.Point(224, 24)
        Me.TextBox_Down_CenterX.Name = "TextBox_Down_CenterX"
        Me.TextBox_Down_CenterX.Size = New System.Drawing.Size(50, 16)
        Me.TextBox_Down_CenterX.TabIndex = 3
        Me.TextBox_Down_CenterX.ArrowsIncrement = 0.1
        Me.TextBox_Down_CenterX.BackColor = System.Drawing.Color.MintCream
        Me.TextBox_Down_CenterX.BackColor_Over = System.Drawing.Color.Moccasin
        Me.TextBox_Down_CenterX.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_Down_CenterX.Decimals = 2
        Me.TextBox_Down_CenterX.Increment = 0.01
        Me.TextBox_Down_CenterX.MaxValue = 1
        Me.TextBox_Down_CenterX.MinValue = 0
        Me.TextBox_Down_CenterX.NumericValue = 0.5
        Me.TextBox_Down_CenterX.RectangleColor = System.Drawing.Color.PowderBlue
        Me.TextBox_Down_CenterX.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.TextBox_Down_CenterX.ShadowColor = System.Drawing.Color.LightGray
        Me.TextBox_Down_CenterX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox_Down_CenterX.Text = "0.50"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(10, 50)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 16)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "Center Y"
        '
        'TextBox_CenterY
        '
        Me.TextBox_CenterY.Location = New System.Drawing.Point(84, 50)
        Me.TextBox_CenterY.Name = "TextBox_CenterY"
        Me.TextBox_CenterY.Size = New System.Drawing.Size(50, 16)
        Me.TextBox_CenterY.TabIndex = 5
        Me.TextBox_CenterY.ArrowsIncrement = 0.1
        Me.TextBox_CenterY.BackColor = System.Drawing.Color.MintCream
        Me.TextBox_CenterY.BackColor_Over = System.Drawing.Color.Moccasin
        Me.TextBox_CenterY.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_CenterY.Decimals = 2
        Me.TextBox_CenterY.Increment = 0.01
        Me.TextBox_CenterY.MaxValue = 1
        Me.TextBox_CenterY.MinValue = 0
        Me.TextBox_CenterY.NumericValue = 0.5
        Me.TextBox_CenterY.RectangleColor = System.Drawing.Color.PowderBlue
        Me.TextBox_CenterY.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.TextBox_CenterY.ShadowColor = System.Drawing.Color.LightGray
        Me.TextBox_CenterY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox_CenterY.Text = "0.50"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(150, 50)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(70, 16)
        Me.Label21.TabIndex = 6
        Me.Label21.Text = "Center Y"
        '
        'TextBox_Down_CenterY
        '
        Me.TextBox_Down_CenterY.Location = New System.Drawing.Point(224, 50)
        Me.TextBox_Down_CenterY.Name = "TextBox_Down_CenterY"
        Me.TextBox_Down_CenterY.Size = New System.Drawing.Size(50, 16)
        Me.TextBox_Down_CenterY.TabIndex = 7
        Me.TextBox_Down_CenterY.ArrowsIncrement = 0.1
        Me.TextBox_Down_CenterY.BackColor = System.Drawing.Color.MintCream
        Me.TextBox_Down_CenterY.BackColor_Over = System.Drawing.Color.Moccasin
        Me.TextBox_Down_CenterY.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_Down_CenterY.Decimals = 2
        Me.TextBox_Down_CenterY.Increment = 0.01
        Me.TextBox_Down_CenterY.MaxValue = 1
        Me.TextBox_Down_CenterY.MinValue = 0
        Me.TextBox_Down_CenterY.NumericValue = 0.5
        Me.TextBox_Down_CenterY.RectangleColor = System.Drawing.Color.PowderBlue
        Me.TextBox_Down_CenterY.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.TextBox_Down_CenterY.ShadowColor = System.Drawing.Color.LightGray
        Me.TextBox_Down_CenterY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox_Down_CenterY.Text = "0.50"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(10, 76)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(70, 16)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = "Focus X"
        '
        'TextBox_FocusX
        '
        Me.TextBox_FocusX.Location = New System.Drawing.Point(84, 76)
        Me.TextBox_FocusX.Name = "TextBox_FocusX"
        Me.TextBox_FocusX.Size = New System.Drawing.Size(50, 16)
        Me.TextBox_FocusX.TabIndex = 9
        Me.TextBox_FocusX.ArrowsIncrement = 0.1
        Me.TextBox_FocusX.BackColor = System.Drawing.Color.MintCream
        Me.TextBox_FocusX.BackColor_Over = System.Drawing.Color.Moccasin
        Me.TextBox_FocusX.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_FocusX.Decimals = 2
        Me.TextBox_FocusX.Increment = 0.01
        Me.TextBox_FocusX.MaxValue = 1
        Me.TextBox_FocusX.MinValue = 0
        Me.TextBox_FocusX.NumericValue = 0
        Me.TextBox_FocusX.RectangleColor = System.Drawing.Color.PowderBlue
        Me.TextBox_FocusX.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.TextBox_FocusX.ShadowColor = System.Drawing.Color.LightGray
        Me.TextBox_FocusX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox_FocusX.Text = "0.00"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(150, 76)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(70, 16)
        Me.Label22.TabIndex = 10
        Me.Label22.Text = "Focus X"
        '
        'TextBox_Down_FocusX
        '
        Me.TextBox_Down_FocusX.Location = New System.Drawing.Point(224, 76)
        Me.TextBox_Down_FocusX.Name = "TextBox_Down_FocusX"
        Me.TextBox_Down_FocusX.Size = New System.Drawing.Size(50, 16)
        Me.TextBox_Down_FocusX.TabIndex = 11
        Me.TextBox_Down_FocusX.ArrowsIncrement = 0.1
        Me.TextBox_Down_FocusX.BackColor = System.Drawing.Color.MintCream
        Me.TextBox_Down_FocusX.BackColor_Over = System.Drawing.Color.Moccasin
        Me.TextBox_Down_FocusX.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_Down_FocusX.Decimals = 2
        Me.TextBox_Down_FocusX.Increment = 0.01
        Me.TextBox_Down_FocusX.MaxValue = 1
        Me.TextBox_Down_FocusX.MinValue = 0
        Me.TextBox_Down_FocusX.NumericValue = 0
        Me.TextBox_Down_FocusX.RectangleColor = System.Drawing.Color.PowderBlue
        Me.TextBox_Down_FocusX.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.TextBox_Down_FocusX.ShadowColor = System.Drawing.Color.LightGray
        Me.TextBox_Down_FocusX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox_Down_FocusX.Text = "0.00"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(10, 102)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(70, 16)
        Me.Label18.TabIndex = 12
        Me.Label18.Text = "Focus Y"
        '
        'TextBox_FocusY
        '
        Me.TextBox_FocusY.Location = New System.Drawing.Point(84, 102)
        Me.TextBox_FocusY.Name = "TextBox_FocusY"
        Me.TextBox_FocusY.Size = New System.Drawing.Size(50, 16)
        Me.TextBox_FocusY.TabIndex = 13
        Me.TextBox_FocusY.ArrowsIncrement = 0.1
        Me.TextBox_FocusY.BackColor = System.Drawing.Color.MintCream
        Me.TextBox_FocusY.BackColor_Over = System.Drawing.Color.Moccasin
        Me.TextBox_FocusY.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_FocusY.Decimals = 2
        Me.TextBox_FocusY.Increment = 0.01
        Me.TextBox_FocusY.MaxValue = 1
        Me.TextBox_FocusY.MinValue = 0
        Me.TextBox_FocusY.NumericValue = 0
        Me.TextBox_FocusY.RectangleColor = System.Drawing.Color.PowderBlue
        Me.TextBox_FocusY.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.TextBox_FocusY.ShadowColor = System.Drawing.Color.LightGray
        Me.TextBox_FocusY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox_FocusY.Text = "0.00"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(150, 102)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(70, 16)
        Me.Label23.TabIndex = 14
        Me.Label23.Text = "Focus Y"
        '
        'TextBox_Down_FocusY
        '
        Me.TextBox_Down_FocusY.Location = New System.Drawing.Point(224, 102)
        Me.TextBox_Down_FocusY.Name = "TextBox_Down_FocusY"
        Me.TextBox_Down_FocusY.Size = New System.Drawing.Size(50, 16)
        Me.TextBox_Down_FocusY.TabIndex = 15
        Me.TextBox_Down_FocusY.ArrowsIncrement = 0.1
        Me.TextBox_Down_FocusY.BackColor = System.Drawing.Color.MintCream
        Me.TextBox_Down_FocusY.BackColor_Over = System.Drawing.Color.Moccasin
        Me.TextBox_Down_FocusY.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_Down_FocusY.Decimals = 2
        Me.TextBox_Down_FocusY.Increment = 0.01
        Me.TextBox_Down_FocusY.MaxValue = 1
        Me.TextBox_Down_FocusY.MinValue = 0
        Me.TextBox_Down_FocusY.NumericValue = 0
        Me.TextBox_Down_FocusY.RectangleColor = System.Drawing.Color.PowderBlue
        Me.TextBox_Down_FocusY.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.TextBox_Down_FocusY.ShadowColor = System.Drawing.Color.LightGray
        Me.TextBox_Down_FocusY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox_Down_FocusY.Text = "0.00"
        '
        'MyGroupBox3
        '
        Me.MyGroupBox3.Controls.Add(Me.Label19)
        Me.MyGroupBox3.Controls.Add(Me.Label24)
        Me.MyGroupBox3.Controls.Add(Me.TextBox_BlendUp1)
        Me.MyGroupBox3.Controls.Add(Me.TextBox_BlendDown1)
        Me.MyGroupBox3.Controls.Add(Me.TextBox_BlendUp2)
        Me.MyGroupBox3.Controls.Add(Me.TextBox_BlendDown2)
        Me.MyGroupBox3.Controls.Add(Me.TextBox_BlendUp3)
        Me.MyGroupBox3.Controls.Add(Me.TextBox_BlendDown3)
        Me.MyGroupBox3.Location = New System.Drawing.Point(316, 150)
        Me.MyGroupBox3.Name = "MyGroupBox3"
        Me.MyGroupBox3.Size = New System.Drawing.Size(320, 140)
        Me.MyGroupBox3.TabIndex = 4
        Me.MyGroupBox3.Text = "Blend points"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(10, 28)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(40, 16)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Up"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(10, 60)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 16)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "Down"
        '
        'TextBox_BlendUp1
        '
        Me.TextBox_BlendUp1.Location = New System.Drawing.Point(60, 28)
        Me.TextBox_BlendUp1.Name = "TextBox_BlendUp1"
        Me.TextBox_BlendUp1.Size = New System.Drawing.Size(50, 16)
        Me.TextBox_BlendUp1.TabIndex = 2
        Me.TextBox_BlendUp1.ArrowsIncrement = 0.1
        Me.TextBox_BlendUp1.BackColor = System.Drawing.Color.MintCream
        Me.TextBox_BlendUp1.BackColor_Over = System.Drawing.Color.Moccasin
        Me.TextBox_BlendUp1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_BlendUp1.Decimals = 2
        Me.TextBox_BlendUp1.Increment = 0.01
        Me.TextBox_BlendUp1.MaxValue = 1
        Me.TextBox_BlendUp1.MinValue = 0
        Me.TextBox_BlendUp1.NumericValue = 0
        Me.TextBox_BlendUp1.RectangleColor = System.Drawing.Color.PowderBlue
        Me.TextBox_BlendUp1.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.TextBox_BlendUp1.ShadowColor = System.Drawing.Color.LightGray
        Me.TextBox_BlendUp1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox_BlendUp1.Text = "0.00"
        '
        'TextBox_BlendDown1
        '
        Me.TextBox_BlendDown1.Location = New System.Drawing.Point(60, 60)
        Me.TextBox_BlendDown1.Name = "TextBox_BlendDown1"
        Me.TextBox_BlendDown1.Size = New System.Drawing.Size(50, 16)
        Me.TextBox_BlendDown1.TabIndex = 3
        Me.TextBox_BlendDown1.ArrowsIncrement = 0.1
        Me.TextBox_BlendDown1.BackColor = System.Drawing.Color.MintCream
        Me.TextBox_BlendDown1.BackColor_Over = System.Drawing.Color.Moccasin
        Me.TextBox_BlendDown1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_BlendDown1.Decimals = 2
        Me.TextBox_BlendDown1.Increment = 0.01
        Me.TextBox_BlendDown1.MaxValue = 1
        Me.TextBox_BlendDown1.MinValue = 0
        Me.TextBox_BlendDown1.NumericValue = 0
        Me.TextBox_BlendDown1.RectangleColor = System.Drawing.Color.PowderBlue
        Me.TextBox_BlendDown1.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.TextBox_BlendDown1.ShadowColor = System.Drawing.Color.LightGray
        Me.TextBox_BlendDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox_BlendDown1.Text = "0.00"
        '
        'TextBox_BlendUp2
        '
        Me.TextBox_BlendUp2.Location = New System.Drawing.Point(140, 28)
        Me.TextBox_BlendUp2.Name = "TextBox_BlendUp2"
        Me.TextBox_BlendUp2.Size = New System.Drawing.Size(50, 16)
        Me.TextBox_BlendUp2.TabIndex = 4
        Me.TextBox_BlendUp2.ArrowsIncrement = 0.1
        Me.TextBox_BlendUp2.BackColor = System.Drawing.Color.MintCream
        Me.TextBox_BlendUp2.BackColor_Over = System.Drawing.Color.Moccasin
        Me.TextBox_BlendUp2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_BlendUp2.Decimals = 2
        Me.TextBox_BlendUp2.Increment = 0.01
        Me.TextBox_BlendUp2.MaxValue = 1
        Me.TextBox_BlendUp2.MinValue = 0
        Me.TextBox_BlendUp2.NumericValue = 0.5
        Me.TextBox_BlendUp2.RectangleColor = System.Drawing.Color.PowderBlue
        Me.TextBox_BlendUp2.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.TextBox_BlendUp2.ShadowColor = System.Drawing.Color.LightGray
        Me.TextBox_BlendUp2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox_BlendUp2.Text = "0.50"
        '
        'TextBox_BlendDown2
        '
        Me.TextBox_BlendDown2.Location = New System.Drawing.Point(140, 60)
        Me.TextBox_BlendDown2.Name = "TextBox_BlendDown2"
        Me.TextBox_BlendDown2.Size = New System.Drawing.Size(50, 16)
        Me.TextBox_BlendDown2.TabIndex = 5
        Me.TextBox_BlendDown2.ArrowsIncrement = 0.1
        Me.TextBox_BlendDown2.BackColor = System.Drawing.Color.MintCream
        Me.TextBox_BlendDown2.BackColor_Over = System.Drawing.Color.Moccasin
        Me.TextBox_BlendDown2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_BlendDown2.Decimals = 2
        Me.TextBox_BlendDown2.Increment = 0.01
        Me.TextBox_BlendDown2.MaxValue = 1
        Me.TextBox_BlendDown2.MinValue = 0
        Me.TextBox_BlendDown2.NumericValue = 0.5
        Me.TextBox_BlendDown2.RectangleColor = System.Drawing.Color.PowderBlue
        Me.TextBox_BlendDown2.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.TextBox_BlendDown2.ShadowColor = System.Drawing.Color.LightGray
        Me.TextBox_BlendDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox_BlendDown2.Text = "0.50"
        '
        'TextBox_BlendUp3
        '
        Me.TextBox_BlendUp3.Location = New System.Drawing.Point(220, 28)
        Me.TextBox_BlendUp3.Name = "TextBox_BlendUp3"
        Me.TextBox_BlendUp3.Size = New System.Drawing.Size(50, 16)
        Me.TextBox_BlendUp3.TabIndex = 6
        Me.TextBox_BlendUp3.ArrowsIncrement = 0.1
        Me.TextBox_BlendUp3.BackColor = System.Drawing.Color.MintCream
        Me.TextBox_BlendUp3.BackColor_Over = System.Drawing.Color.Moccasin
        Me.TextBox_BlendUp3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_BlendUp3.Decimals = 2
        Me.TextBox_BlendUp3.Increment = 0.01
        Me.TextBox_BlendUp3.MaxValue = 1
        Me.TextBox_BlendUp3.MinValue = 0
        Me.TextBox_BlendUp3.NumericValue = 1
        Me.TextBox_BlendUp3.RectangleColor = System.Drawing.Color.PowderBlue
        Me.TextBox_BlendUp3.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.TextBox_BlendUp3.ShadowColor = System.Drawing.Color.LightGray
        Me.TextBox_BlendUp3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox_BlendUp3.Text = "1.00"
        '
        'TextBox_BlendDown3
        '
        Me.TextBox_BlendDown3.Location = New System.Drawing.Point(220, 60)
        Me.TextBox_BlendDown3.Name = "TextBox_BlendDown3"
        Me.TextBox_BlendDown3.Size = New System.Drawing.Size(50, 16)
        Me.TextBox_BlendDown3.TabIndex = 7
        Me.TextBox_BlendDown3.ArrowsIncrement = 0.1
        Me.TextBox_BlendDown3.BackColor = System.Drawing.Color.MintCream
        Me.TextBox_BlendDown3.BackColor_Over = System.Drawing.Color.Moccasin
        Me.TextBox_BlendDown3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_BlendDown3.Decimals = 2
        Me.TextBox_BlendDown3.Increment = 0.01
        Me.TextBox_BlendDown3.MaxValue = 1
        Me.TextBox_BlendDown3.MinValue = 0
        Me.TextBox_BlendDown3.NumericValue = 1
        Me.TextBox_BlendDown3.RectangleColor = System.Drawing.Color.PowderBlue
        Me.TextBox_BlendDown3.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.TextBox_BlendDown3.ShadowColor = System.Drawing.Color.LightGray
        Me.TextBox_BlendDown3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox_BlendDown3.Text = "1.00"
        '
        'MyTextBox10
        '
        Me.MyTextBox10.Location = New System.Drawing.Point(16, 306)
        Me.MyTextBox10.Name = "MyTextBox10"
        Me.MyTextBox10.Size = New System.Drawing.Size(50, 16)
        Me.MyTextBox10.TabIndex = 5
        Me.MyTextBox10.ArrowsIncrement = 1
        Me.MyTextBox10.BackColor = System.Drawing.Color.MintCream
        Me.MyTextBox10.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyTextBox10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyTextBox10.Decimals = 0
        Me.MyTextBox10.Increment = 1
        Me.MyTextBox10.MaxValue = 100
        Me.MyTextBox10.MinValue = 0
        Me.MyTextBox10.NumericValue = 10
        Me.MyTextBox10.RectangleColor = System.Drawing.Color.PowderBlue
        Me.MyTextBox10.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.MyTextBox10.ShadowColor = System.Drawing.Color.LightGray
        Me.MyTextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MyTextBox10.Text = "10"
        '
        'MyTextBox11
        '
        Me.MyTextBox11.Location = New System.Drawing.Point(86, 306)
        Me.MyTextBox11.Name = "MyTextBox11"
        Me.MyTextBox11.Size = New System.Drawing.Size(50, 16)
        Me.MyTextBox11.TabIndex = 6
        Me.MyTextBox11.ArrowsIncrement = 1
        Me.MyTextBox11.BackColor = System.Drawing.Color.MintCream
        Me.MyTextBox11.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyTextBox11.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyTextBox11.Decimals = 0
        Me.MyTextBox11.Increment = 1
        Me.MyTextBox11.MaxValue = 100
        Me.MyTextBox11.MinValue = 0
        Me.MyTextBox11.NumericValue = 20
        Me.MyTextBox11.RectangleColor = System.Drawing.Color.PowderBlue
        Me.MyTextBox11.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.MyTextBox11.ShadowColor = System.Drawing.Color.LightGray
        Me.MyTextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MyTextBox11.Text = "20"
        '
        'MyTextBox12
        '
        Me.MyTextBox12.Location = New System.Drawing.Point(156, 306)
        Me.MyTextBox12.Name = "MyTextBox12"
        Me.MyTextBox12.Size = New System.Drawing.Size(50, 16)
        Me.MyTextBox12.TabIndex = 7
        Me.MyTextBox12.ArrowsIncrement = 1
        Me.MyTextBox12.BackColor = System.Drawing.Color.MintCream
        Me.MyTextBox12.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyTextBox12.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyTextBox12.Decimals = 0
        Me.MyTextBox12.Increment = 1
        Me.MyTextBox12.MaxValue = 100
        Me.MyTextBox12.MinValue = 0
        Me.MyTextBox12.NumericValue = 30
        Me.MyTextBox12.RectangleColor = System.Drawing.Color.PowderBlue
        Me.MyTextBox12.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.MyTextBox12.ShadowColor = System.Drawing.Color.LightGray
        Me.MyTextBox12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MyTextBox12.Text = "30"
        '
        'MyTextBox13
        '
        Me.MyTextBox13.Location = New System.Drawing.Point(226, 306)
        Me.MyTextBox13.Name = "MyTextBox13"
        Me.MyTextBox13.Size = New System.Drawing.Size(50, 16)
        Me.MyTextBox13.TabIndex = 8
        Me.MyTextBox13.ArrowsIncrement = 1
        Me.MyTextBox13.BackColor = System.Drawing.Color.MintCream
        Me.MyTextBox13.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyTextBox13.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyTextBox13.Decimals = 0
        Me.MyTextBox13.Increment = 1
        Me.MyTextBox13.MaxValue = 100
        Me.MyTextBox13.MinValue = 0
        Me.MyTextBox13.NumericValue = 40
        Me.MyTextBox13.RectangleColor = System.Drawing.Color.PowderBlue
        Me.MyTextBox13.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.MyTextBox13.ShadowColor = System.Drawing.Color.LightGray
        Me.MyTextBox13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MyTextBox13.Text = "40"
        '
        'MyTextBox14
        '
        Me.MyTextBox14.Location = New System.Drawing.Point(296, 306)
        Me.MyTextBox14.Name = "MyTextBox14"
        Me.MyTextBox14.Size = New System.Drawing.Size(50, 16)
        Me.MyTextBox14.TabIndex = 9
        Me.MyTextBox14.ArrowsIncrement = 1
        Me.MyTextBox14.BackColor = System.Drawing.Color.MintCream
        Me.MyTextBox14.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyTextBox14.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyTextBox14.Decimals = 0
        Me.MyTextBox14.Increment = 1
        Me.MyTextBox14.MaxValue = 100
        Me.MyTextBox14.MinValue = 0
        Me.MyTextBox14.NumericValue = 50
        Me.MyTextBox14.RectangleColor = System.Drawing.Color.PowderBlue
        Me.MyTextBox14.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.MyTextBox14.ShadowColor = System.Drawing.Color.LightGray
        Me.MyTextBox14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MyTextBox14.Text = "50"
        '
        'MyTextBox15
        '
        Me.MyTextBox15.Location = New System.Drawing.Point(366, 306)
        Me.MyTextBox15.Name = "MyTextBox15"
        Me.MyTextBox15.Size = New System.Drawing.Size(50, 16)
        Me.MyTextBox15.TabIndex = 10
        Me.MyTextBox15.ArrowsIncrement = 1
        Me.MyTextBox15.BackColor = System.Drawing.Color.MintCream
        Me.MyTextBox15.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyTextBox15.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyTextBox15.Decimals = 0
        Me.MyTextBox15.Increment = 1
        Me.MyTextBox15.MaxValue = 100
        Me.MyTextBox15.MinValue = 0
        Me.MyTextBox15.NumericValue = 60
        Me.MyTextBox15.RectangleColor = System.Drawing.Color.PowderBlue
        Me.MyTextBox15.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.MyTextBox15.ShadowColor = System.Drawing.Color.LightGray
        Me.MyTextBox15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MyTextBox15.Text = "60"
        '
        'MyTextBox16
        '
        Me.MyTextBox16.Location = New System.Drawing.Point(436, 306)
        Me.MyTextBox16.Name = "MyTextBox16"
        Me.MyTextBox16.Size = New System.Drawing.Size(50, 16)
        Me.MyTextBox16.TabIndex = 11
        Me.MyTextBox16.ArrowsIncrement = 1
        Me.MyTextBox16.BackColor = System.Drawing.Color.MintCream
        Me.MyTextBox16.BackColor_Over = System.Drawing.Color.Moccasin
        Me.MyTextBox16.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyTextBox16.Decimals = 0
        Me.MyTextBox16.Increment = 1
        Me.MyTextBox16.MaxValue = 100
        Me.MyTextBox16.MinValue = 0
        Me.MyTextBox16.NumericValue = 70
        Me.MyTextBox16.RectangleColor = System.Drawing.Color.PowderBlue
        Me.MyTextBox16.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.MyTextBox16.ShadowColor = System.Drawing.Color.LightGray
        Me.MyTextBox16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MyTextBox16.Text = "70"
        '
        'Timer1
        '
        '
        'ImageList1
        '
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(800, 560)
        Me.Controls.Add(Me.MyTabControl1)
        Me.Name = "Form1"
        Me.Text = "Custom Controls Test Form"
        Me.MyTabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.panMoveLabel.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.MyGroupBox1.ResumeLayout(False)
        Me.MyGroupBox2.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox_Language.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.MyGroupBox4.ResumeLayout(False)
        Me.MyGroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents MyButtonCustom As CustomControlsLib.MyButton
    Friend WithEvents MyButtonOverPanel3 As CustomControlsLib.MyButton
    Friend WithEvents MyButtonRound As CustomControlsLib.MyButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents MyButtonOverPanel1 As CustomControlsLib.MyButton
    Friend WithEvents MyButtonOverPanel2 As CustomControlsLib.MyButton
    Friend WithEvents MyButtonRound2 As CustomControlsLib.MyButton
    Friend WithEvents MyButtonEllipse As CustomControlsLib.MyButton
    Friend WithEvents MyButtonJack As CustomControlsLib.MyButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MyButtonBB As CustomControlsLib.MyButton
    Friend WithEvents MyButtonHHG As CustomControlsLib.MyButton
    Friend WithEvents MyButtonBob As CustomControlsLib.MyButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MyButton2 As CustomControlsLib.MyButton
    Friend WithEvents MyButton3 As CustomControlsLib.MyButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents MyButtonON As CustomControlsLib.MyButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents MyButtonBubble As CustomControlsLib.MyButton
    Friend WithEvents MyButtonDuhMan As CustomControlsLib.MyButton
    Friend WithEvents MyButtonGDExit As CustomControlsLib.MyButton
    Friend WithEvents MyButton4 As CustomControlsLib.MyButton
    Friend WithEvents MyButton6 As CustomControlsLib.MyButton
    Friend WithEvents MyButton5 As CustomControlsLib.MyButton
    Friend WithEvents MyButton7 As CustomControlsLib.MyButton
    Friend WithEvents MyButton1 As CustomControlsLib.MyButton
    Friend WithEvents MyButtonMoveLeft As CustomControlsLib.MyButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents MyButtonMoveDn As CustomControlsLib.MyButton
    Friend WithEvents MyButtonMoveUp As CustomControlsLib.MyButton
    Friend WithEvents MyButtonMoveRight As CustomControlsLib.MyButton
    Friend WithEvents panMoveLabel As System.Windows.Forms.Panel
    Friend WithEvents lblMove As System.Windows.Forms.Label
    Friend WithEvents MyButtonMoveCenter As CustomControlsLib.MyButton
    Friend WithEvents MyButton8 As CustomControlsLib.MyButton
    Friend WithEvents MyButton9 As CustomControlsLib.MyButton
    Friend WithEvents chkEnabledExamples As System.Windows.Forms.CheckBox
    Friend WithEvents chkPanelBack As System.Windows.Forms.CheckBox
    Friend WithEvents MyButton10 As CustomControlsLib.MyButton
    Friend WithEvents MyButton13 As CustomControlsLib.MyButton
    Friend WithEvents MyButton12 As CustomControlsLib.MyButton
    Friend WithEvents MyButton11 As CustomControlsLib.MyButton
    Friend WithEvents MyGroupBox1 As CustomControlsLib.MyGroupBox
    Friend WithEvents MyGroupBox2 As CustomControlsLib.MyGroupBox
    Friend WithEvents MyButton18 As CustomControlsLib.MyButton
    Friend WithEvents MyButton14 As CustomControlsLib.MyButton
    Friend WithEvents MyButton15 As CustomControlsLib.MyButton
    Friend WithEvents MyButton16 As CustomControlsLib.MyButton
    Friend WithEvents MyButton17 As CustomControlsLib.MyButton
    Friend WithEvents MyButton19 As CustomControlsLib.MyButton
    Friend WithEvents MyTabControl1 As CustomControlsLib.MyTabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents MyButton22 As CustomControlsLib.MyButton
    Friend WithEvents MyButton21 As CustomControlsLib.MyButton
    Friend WithEvents MyButton20 As CustomControlsLib.MyButton
End Class
