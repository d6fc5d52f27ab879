Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim DesignerRectTracker67 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems3 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker68 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker69 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems4 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker70 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker71 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems5 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker72 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker73 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems6 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker74 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker59 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems1 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker60 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker61 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems2 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker62 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker63 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems7 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker64 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker65 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems8 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker66 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker35 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems9 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker36 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker37 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems10 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker38 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker39 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems11 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker40 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker41 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems12 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker42 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker43 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems13 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker44 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker45 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems14 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker46 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker47 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems15 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker48 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker1 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems16 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker2 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker3 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems17 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker4 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker5 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems18 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker6 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker49 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems19 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker50 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker51 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems20 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker52 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker53 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems21 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker54 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker55 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems22 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker56 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker57 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems23 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker58 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker25 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems24 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker26 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker27 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems25 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker28 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker29 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems26 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker30 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker31 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems27 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker32 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker33 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems28 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker34 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker9 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems29 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker10 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker11 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems30 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker12 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker13 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems31 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker14 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker15 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems32 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker16 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker17 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems33 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker18 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker19 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems34 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker20 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker21 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems35 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker22 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker23 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems36 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker24 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim DesignerRectTracker7 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Dim cBlendItems37 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems()
        Dim DesignerRectTracker8 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkPanelBack = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.chkEnabledExamples = New System.Windows.Forms.CheckBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.panMoveLabel = New System.Windows.Forms.Panel()
        Me.lblMove = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.MyButton16 = New CustomControlsLib.MyButton()
        Me.MyButton14 = New CustomControlsLib.MyButton()
        Me.MyButton15 = New CustomControlsLib.MyButton()
        Me.MyButton17 = New CustomControlsLib.MyButton()
        Me.MyButton13 = New CustomControlsLib.MyButton()
        Me.MyButton12 = New CustomControlsLib.MyButton()
        Me.MyButton11 = New CustomControlsLib.MyButton()
        Me.MyButton10 = New CustomControlsLib.MyButton()
        Me.MyButtonBubble = New CustomControlsLib.MyButton()
        Me.MyButtonGDExit = New CustomControlsLib.MyButton()
        Me.MyButtonJack = New CustomControlsLib.MyButton()
        Me.MyButtonBob = New CustomControlsLib.MyButton()
        Me.MyButtonDuhMan = New CustomControlsLib.MyButton()
        Me.MyButtonHHG = New CustomControlsLib.MyButton()
        Me.MyButtonBB = New CustomControlsLib.MyButton()
        Me.MyButtonOverPanel2 = New CustomControlsLib.MyButton()
        Me.MyButtonOverPanel3 = New CustomControlsLib.MyButton()
        Me.MyButtonOverPanel1 = New CustomControlsLib.MyButton()
        Me.MyButtonMoveCenter = New CustomControlsLib.MyButton()
        Me.MyButtonMoveDn = New CustomControlsLib.MyButton()
        Me.MyButtonMoveUp = New CustomControlsLib.MyButton()
        Me.MyButtonMoveRight = New CustomControlsLib.MyButton()
        Me.MyButtonMoveLeft = New CustomControlsLib.MyButton()
        Me.MyButtonCustom = New CustomControlsLib.MyButton()
        Me.MyButtonON = New CustomControlsLib.MyButton()
        Me.MyButtonEllipse = New CustomControlsLib.MyButton()
        Me.MyButtonRound2 = New CustomControlsLib.MyButton()
        Me.MyButtonRound = New CustomControlsLib.MyButton()
        Me.MyButton9 = New CustomControlsLib.MyButton()
        Me.MyButton8 = New CustomControlsLib.MyButton()
        Me.MyButton7 = New CustomControlsLib.MyButton()
        Me.MyButton6 = New CustomControlsLib.MyButton()
        Me.MyButton5 = New CustomControlsLib.MyButton()
        Me.MyButton4 = New CustomControlsLib.MyButton()
        Me.MyButton2 = New CustomControlsLib.MyButton()
        Me.MyButton3 = New CustomControlsLib.MyButton()
        Me.MyButton1 = New CustomControlsLib.MyButton()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.panMoveLabel.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Blue
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(19, 25)
        Me.Button1.Margin = New System.Windows.Forms.Padding(0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(138, 42)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Normal MS Button"
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel2.Controls.Add(Me.MyButtonOverPanel2)
        Me.Panel2.Controls.Add(Me.MyButtonOverPanel3)
        Me.Panel2.Controls.Add(Me.MyButtonOverPanel1)
        Me.Panel2.Location = New System.Drawing.Point(22, 19)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(294, 187)
        Me.Panel2.TabIndex = 3
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Movies.ico")
        Me.ImageList1.Images.SetKeyName(1, "blankcd_Out.ico")
        Me.ImageList1.Images.SetKeyName(2, "EditInformationHS.png")
        Me.ImageList1.Images.SetKeyName(3, "X_Up.jpg")
        Me.ImageList1.Images.SetKeyName(4, "Forward.JPG")
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 73)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Simple: Drop a MyButton on the Form and use just like a normal button"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.MyButton1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(149, 132)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Custom Button"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.MyButton9)
        Me.GroupBox2.Controls.Add(Me.MyButton8)
        Me.GroupBox2.Controls.Add(Me.MyButton7)
        Me.GroupBox2.Controls.Add(Me.MyButton6)
        Me.GroupBox2.Controls.Add(Me.MyButton5)
        Me.GroupBox2.Controls.Add(Me.MyButton4)
        Me.GroupBox2.Controls.Add(Me.MyButton2)
        Me.GroupBox2.Controls.Add(Me.MyButton3)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 148)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(582, 83)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Customized Custom Button"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.MyButtonCustom)
        Me.GroupBox3.Location = New System.Drawing.Point(160, 10)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(173, 132)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Standard Button versus MyButton"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.MyButtonON)
        Me.GroupBox4.Controls.Add(Me.MyButtonEllipse)
        Me.GroupBox4.Controls.Add(Me.MyButtonRound2)
        Me.GroupBox4.Controls.Add(Me.MyButtonRound)
        Me.GroupBox4.Location = New System.Drawing.Point(5, 237)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(235, 218)
        Me.GroupBox4.TabIndex = 10
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Round Buttons"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkPanelBack)
        Me.GroupBox5.Controls.Add(Me.Panel2)
        Me.GroupBox5.Location = New System.Drawing.Point(251, 237)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(337, 218)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "MyButtons over a Panel with Background Image"
        '
        'chkPanelBack
        '
        Me.chkPanelBack.AutoSize = True
        Me.chkPanelBack.Checked = True
        Me.chkPanelBack.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPanelBack.Location = New System.Drawing.Point(263, 0)
        Me.chkPanelBack.Name = "chkPanelBack"
        Me.chkPanelBack.Size = New System.Drawing.Size(65, 17)
        Me.chkPanelBack.TabIndex = 15
        Me.chkPanelBack.Text = "Enabled"
        Me.chkPanelBack.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.MyButtonBubble)
        Me.GroupBox6.Controls.Add(Me.chkEnabledExamples)
        Me.GroupBox6.Controls.Add(Me.MyButtonGDExit)
        Me.GroupBox6.Controls.Add(Me.MyButtonJack)
        Me.GroupBox6.Controls.Add(Me.MyButtonBob)
        Me.GroupBox6.Controls.Add(Me.MyButtonDuhMan)
        Me.GroupBox6.Controls.Add(Me.MyButtonHHG)
        Me.GroupBox6.Controls.Add(Me.MyButtonBB)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 461)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(582, 262)
        Me.GroupBox6.TabIndex = 11
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Examples of MyButtons with Side Images"
        '
        'chkEnabledExamples
        '
        Me.chkEnabledExamples.AutoSize = True
        Me.chkEnabledExamples.Checked = True
        Me.chkEnabledExamples.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnabledExamples.Location = New System.Drawing.Point(285, 19)
        Me.chkEnabledExamples.Name = "chkEnabledExamples"
        Me.chkEnabledExamples.Size = New System.Drawing.Size(65, 17)
        Me.chkEnabledExamples.TabIndex = 15
        Me.chkEnabledExamples.Text = "Enabled"
        Me.chkEnabledExamples.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.panMoveLabel)
        Me.GroupBox7.Controls.Add(Me.MyButtonMoveCenter)
        Me.GroupBox7.Controls.Add(Me.MyButtonMoveDn)
        Me.GroupBox7.Controls.Add(Me.MyButtonMoveUp)
        Me.GroupBox7.Controls.Add(Me.MyButtonMoveRight)
        Me.GroupBox7.Controls.Add(Me.MyButtonMoveLeft)
        Me.GroupBox7.Location = New System.Drawing.Point(339, 10)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(249, 132)
        Me.GroupBox7.TabIndex = 9
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Triangle Butttons"
        '
        'panMoveLabel
        '
        Me.panMoveLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panMoveLabel.Controls.Add(Me.lblMove)
        Me.panMoveLabel.Location = New System.Drawing.Point(6, 19)
        Me.panMoveLabel.Name = "panMoveLabel"
        Me.panMoveLabel.Size = New System.Drawing.Size(100, 100)
        Me.panMoveLabel.TabIndex = 16
        '
        'lblMove
        '
        Me.lblMove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMove.Location = New System.Drawing.Point(20, 41)
        Me.lblMove.Name = "lblMove"
        Me.lblMove.Size = New System.Drawing.Size(59, 13)
        Me.lblMove.TabIndex = 0
        Me.lblMove.Text = "Move Me"
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.Color.MediumBlue
        Me.GroupBox8.Controls.Add(Me.MyButton13)
        Me.GroupBox8.Controls.Add(Me.MyButton12)
        Me.GroupBox8.Controls.Add(Me.MyButton11)
        Me.GroupBox8.Controls.Add(Me.MyButton10)
        Me.GroupBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.ForeColor = System.Drawing.Color.Gold
        Me.GroupBox8.Location = New System.Drawing.Point(594, 35)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(293, 136)
        Me.GroupBox8.TabIndex = 13
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "GroupBox8"
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.Color.Silver
        Me.GroupBox9.Controls.Add(Me.MyButton16)
        Me.GroupBox9.Controls.Add(Me.MyButton14)
        Me.GroupBox9.Controls.Add(Me.MyButton15)
        Me.GroupBox9.Controls.Add(Me.MyButton17)
        Me.GroupBox9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox9.ForeColor = System.Drawing.Color.Black
        Me.GroupBox9.Location = New System.Drawing.Point(594, 195)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(293, 130)
        Me.GroupBox9.TabIndex = 14
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "GroupBox9"
        '
        'MyButton16
        '
        Me.MyButton16.BorderColor = System.Drawing.Color.MediumSlateBlue
        DesignerRectTracker67.IsActive = False
        DesignerRectTracker67.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker67.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton16.CenterPtTracker = DesignerRectTracker67
        cBlendItems3.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(240, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(230, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(143, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(215, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(149, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(226, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(232, Byte), Integer))}
        cBlendItems3.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4341637!, 1.0!}
        Me.MyButton16.ColorFillBlend = cBlendItems3
        Me.MyButton16.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButton16.Corners.All = CType(11, Short)
        Me.MyButton16.Corners.LowerLeft = CType(11, Short)
        Me.MyButton16.Corners.LowerRight = CType(11, Short)
        Me.MyButton16.Corners.UpperLeft = CType(11, Short)
        Me.MyButton16.Corners.UpperRight = CType(11, Short)
        Me.MyButton16.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButton16.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButton16.FocalPoints.CenterPtX = 0.7410714!
        Me.MyButton16.FocalPoints.CenterPtY = 1.0!
        Me.MyButton16.FocalPoints.FocusPtX = 1.0!
        Me.MyButton16.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker68.IsActive = False
        DesignerRectTracker68.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker68.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton16.FocusPtTracker = DesignerRectTracker68
        Me.MyButton16.Font = New System.Drawing.Font("Comic Sans MS", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButton16.ForeColor = System.Drawing.Color.Gold
        Me.MyButton16.Image = Nothing
        Me.MyButton16.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton16.ImageIndex = 0
        Me.MyButton16.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButton16.Location = New System.Drawing.Point(18, 85)
        Me.MyButton16.Name = "MyButton16"
        Me.MyButton16.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButton16.SideImage = Nothing
        Me.MyButton16.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButton16.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButton16.Size = New System.Drawing.Size(112, 24)
        Me.MyButton16.TabIndex = 16
        Me.MyButton16.Text = "Aqua"
        Me.MyButton16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton16.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButton16.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButton16.TextShadow = System.Drawing.Color.Black
        Me.MyButton16.TextShadowShow = True
        '
        'MyButton14
        '
        Me.MyButton14.BorderColor = System.Drawing.Color.MediumSlateBlue
        DesignerRectTracker69.IsActive = False
        DesignerRectTracker69.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker69.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton14.CenterPtTracker = DesignerRectTracker69
        cBlendItems4.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(241, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(234, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(154, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(238, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(237, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(178, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        cBlendItems4.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4377224!, 1.0!}
        Me.MyButton14.ColorFillBlend = cBlendItems4
        Me.MyButton14.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButton14.Corners.All = CType(11, Short)
        Me.MyButton14.Corners.LowerLeft = CType(11, Short)
        Me.MyButton14.Corners.LowerRight = CType(11, Short)
        Me.MyButton14.Corners.UpperLeft = CType(11, Short)
        Me.MyButton14.Corners.UpperRight = CType(11, Short)
        Me.MyButton14.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButton14.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButton14.FocalPoints.CenterPtX = 0.7410714!
        Me.MyButton14.FocalPoints.CenterPtY = 1.0!
        Me.MyButton14.FocalPoints.FocusPtX = 1.0!
        Me.MyButton14.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker70.IsActive = False
        DesignerRectTracker70.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker70.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton14.FocusPtTracker = DesignerRectTracker70
        Me.MyButton14.Font = New System.Drawing.Font("Comic Sans MS", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButton14.ForeColor = System.Drawing.Color.Gold
        Me.MyButton14.Image = Nothing
        Me.MyButton14.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton14.ImageIndex = 0
        Me.MyButton14.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButton14.Location = New System.Drawing.Point(136, 85)
        Me.MyButton14.Name = "MyButton14"
        Me.MyButton14.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButton14.SideImage = Nothing
        Me.MyButton14.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButton14.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButton14.Size = New System.Drawing.Size(112, 24)
        Me.MyButton14.TabIndex = 15
        Me.MyButton14.Text = "OSX"
        Me.MyButton14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton14.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButton14.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButton14.TextShadow = System.Drawing.Color.Black
        Me.MyButton14.TextShadowShow = True
        '
        'MyButton15
        '
        Me.MyButton15.BorderColor = System.Drawing.Color.DarkOrchid
        DesignerRectTracker71.IsActive = False
        DesignerRectTracker71.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker71.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton15.CenterPtTracker = DesignerRectTracker71
        cBlendItems5.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(239, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(234, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(225, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        cBlendItems5.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4377224!, 1.0!}
        Me.MyButton15.ColorFillBlend = cBlendItems5
        Me.MyButton15.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButton15.Corners.All = CType(11, Short)
        Me.MyButton15.Corners.LowerLeft = CType(11, Short)
        Me.MyButton15.Corners.LowerRight = CType(11, Short)
        Me.MyButton15.Corners.UpperLeft = CType(11, Short)
        Me.MyButton15.Corners.UpperRight = CType(11, Short)
        Me.MyButton15.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButton15.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButton15.FocalPoints.CenterPtX = 0.7678571!
        Me.MyButton15.FocalPoints.CenterPtY = 0.7916667!
        Me.MyButton15.FocalPoints.FocusPtX = 1.0!
        Me.MyButton15.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker72.IsActive = False
        DesignerRectTracker72.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker72.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton15.FocusPtTracker = DesignerRectTracker72
        Me.MyButton15.Font = New System.Drawing.Font("Comic Sans MS", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButton15.ForeColor = System.Drawing.Color.Gold
        Me.MyButton15.Image = Nothing
        Me.MyButton15.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton15.ImageIndex = 0
        Me.MyButton15.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButton15.Location = New System.Drawing.Point(136, 45)
        Me.MyButton15.Name = "MyButton15"
        Me.MyButton15.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButton15.SideImage = Nothing
        Me.MyButton15.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButton15.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButton15.Size = New System.Drawing.Size(112, 24)
        Me.MyButton15.TabIndex = 14
        Me.MyButton15.Text = "Open"
        Me.MyButton15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton15.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButton15.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButton15.TextShadow = System.Drawing.Color.Black
        Me.MyButton15.TextShadowShow = True
        '
        'MyButton17
        '
        Me.MyButton17.BorderColor = System.Drawing.Color.MediumSlateBlue
        DesignerRectTracker73.IsActive = False
        DesignerRectTracker73.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker73.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton17.CenterPtTracker = DesignerRectTracker73
        cBlendItems6.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(239, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(234, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(225, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        cBlendItems6.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4377224!, 1.0!}
        Me.MyButton17.ColorFillBlend = cBlendItems6
        Me.MyButton17.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButton17.Corners.All = CType(11, Short)
        Me.MyButton17.Corners.LowerLeft = CType(11, Short)
        Me.MyButton17.Corners.LowerRight = CType(11, Short)
        Me.MyButton17.Corners.UpperLeft = CType(11, Short)
        Me.MyButton17.Corners.UpperRight = CType(11, Short)
        Me.MyButton17.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButton17.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButton17.FocalPoints.CenterPtX = 0.7410714!
        Me.MyButton17.FocalPoints.CenterPtY = 1.0!
        Me.MyButton17.FocalPoints.FocusPtX = 1.0!
        Me.MyButton17.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker74.IsActive = False
        DesignerRectTracker74.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker74.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton17.FocusPtTracker = DesignerRectTracker74
        Me.MyButton17.Font = New System.Drawing.Font("Comic Sans MS", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButton17.ForeColor = System.Drawing.Color.Gold
        Me.MyButton17.Image = Nothing
        Me.MyButton17.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton17.ImageIndex = 0
        Me.MyButton17.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButton17.Location = New System.Drawing.Point(18, 45)
        Me.MyButton17.Name = "MyButton17"
        Me.MyButton17.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButton17.SideImage = Nothing
        Me.MyButton17.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButton17.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButton17.Size = New System.Drawing.Size(112, 24)
        Me.MyButton17.TabIndex = 12
        Me.MyButton17.Text = "Open"
        Me.MyButton17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton17.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButton17.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButton17.TextShadow = System.Drawing.Color.Black
        Me.MyButton17.TextShadowShow = True
        '
        'MyButton13
        '
        Me.MyButton13.BorderColor = System.Drawing.Color.MediumSlateBlue
        DesignerRectTracker59.IsActive = True
        DesignerRectTracker59.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker59.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton13.CenterPtTracker = DesignerRectTracker59
        cBlendItems1.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(241, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(234, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(154, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(238, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(237, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(178, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        cBlendItems1.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4377224!, 1.0!}
        Me.MyButton13.ColorFillBlend = cBlendItems1
        Me.MyButton13.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButton13.Corners.All = CType(11, Short)
        Me.MyButton13.Corners.LowerLeft = CType(11, Short)
        Me.MyButton13.Corners.LowerRight = CType(11, Short)
        Me.MyButton13.Corners.UpperLeft = CType(11, Short)
        Me.MyButton13.Corners.UpperRight = CType(11, Short)
        Me.MyButton13.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButton13.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButton13.FocalPoints.CenterPtX = 0.7410714!
        Me.MyButton13.FocalPoints.CenterPtY = 1.0!
        Me.MyButton13.FocalPoints.FocusPtX = 1.0!
        Me.MyButton13.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker60.IsActive = False
        DesignerRectTracker60.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker60.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton13.FocusPtTracker = DesignerRectTracker60
        Me.MyButton13.Font = New System.Drawing.Font("Comic Sans MS", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButton13.ForeColor = System.Drawing.Color.Gold
        Me.MyButton13.Image = Nothing
        Me.MyButton13.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton13.ImageIndex = 0
        Me.MyButton13.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButton13.Location = New System.Drawing.Point(136, 83)
        Me.MyButton13.Name = "MyButton13"
        Me.MyButton13.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButton13.SideImage = Nothing
        Me.MyButton13.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButton13.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButton13.Size = New System.Drawing.Size(112, 24)
        Me.MyButton13.TabIndex = 15
        Me.MyButton13.Text = "Osx"
        Me.MyButton13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton13.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButton13.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButton13.TextShadow = System.Drawing.Color.Black
        Me.MyButton13.TextShadowShow = True
        '
        'MyButton12
        '
        Me.MyButton12.BorderColor = System.Drawing.Color.DarkOrchid
        DesignerRectTracker61.IsActive = False
        DesignerRectTracker61.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker61.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton12.CenterPtTracker = DesignerRectTracker61
        cBlendItems2.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(239, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(234, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(225, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        cBlendItems2.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4377224!, 1.0!}
        Me.MyButton12.ColorFillBlend = cBlendItems2
        Me.MyButton12.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButton12.Corners.All = CType(11, Short)
        Me.MyButton12.Corners.LowerLeft = CType(11, Short)
        Me.MyButton12.Corners.LowerRight = CType(11, Short)
        Me.MyButton12.Corners.UpperLeft = CType(11, Short)
        Me.MyButton12.Corners.UpperRight = CType(11, Short)
        Me.MyButton12.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButton12.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButton12.FocalPoints.CenterPtX = 0.7410714!
        Me.MyButton12.FocalPoints.CenterPtY = 1.0!
        Me.MyButton12.FocalPoints.FocusPtX = 1.0!
        Me.MyButton12.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker62.IsActive = False
        DesignerRectTracker62.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker62.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton12.FocusPtTracker = DesignerRectTracker62
        Me.MyButton12.Font = New System.Drawing.Font("Comic Sans MS", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButton12.ForeColor = System.Drawing.Color.Gold
        Me.MyButton12.Image = Nothing
        Me.MyButton12.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton12.ImageIndex = 0
        Me.MyButton12.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButton12.Location = New System.Drawing.Point(136, 45)
        Me.MyButton12.Name = "MyButton12"
        Me.MyButton12.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButton12.SideImage = Nothing
        Me.MyButton12.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButton12.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButton12.Size = New System.Drawing.Size(112, 24)
        Me.MyButton12.TabIndex = 14
        Me.MyButton12.Text = "Open"
        Me.MyButton12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton12.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButton12.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButton12.TextShadow = System.Drawing.Color.Black
        Me.MyButton12.TextShadowShow = True
        '
        'MyButton11
        '
        Me.MyButton11.BorderColor = System.Drawing.Color.MediumSlateBlue
        DesignerRectTracker63.IsActive = False
        DesignerRectTracker63.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker63.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton11.CenterPtTracker = DesignerRectTracker63
        cBlendItems7.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(240, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(230, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(143, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(215, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(149, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(226, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(232, Byte), Integer))}
        cBlendItems7.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4341637!, 1.0!}
        Me.MyButton11.ColorFillBlend = cBlendItems7
        Me.MyButton11.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButton11.Corners.All = CType(11, Short)
        Me.MyButton11.Corners.LowerLeft = CType(11, Short)
        Me.MyButton11.Corners.LowerRight = CType(11, Short)
        Me.MyButton11.Corners.UpperLeft = CType(11, Short)
        Me.MyButton11.Corners.UpperRight = CType(11, Short)
        Me.MyButton11.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButton11.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButton11.FocalPoints.CenterPtX = 0.7410714!
        Me.MyButton11.FocalPoints.CenterPtY = 1.0!
        Me.MyButton11.FocalPoints.FocusPtX = 1.0!
        Me.MyButton11.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker64.IsActive = False
        DesignerRectTracker64.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker64.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton11.FocusPtTracker = DesignerRectTracker64
        Me.MyButton11.Font = New System.Drawing.Font("Comic Sans MS", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButton11.ForeColor = System.Drawing.Color.Gold
        Me.MyButton11.Image = Nothing
        Me.MyButton11.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton11.ImageIndex = 0
        Me.MyButton11.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButton11.Location = New System.Drawing.Point(18, 83)
        Me.MyButton11.Name = "MyButton11"
        Me.MyButton11.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButton11.SideImage = Nothing
        Me.MyButton11.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButton11.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButton11.Size = New System.Drawing.Size(112, 24)
        Me.MyButton11.TabIndex = 13
        Me.MyButton11.Text = "Aqua"
        Me.MyButton11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton11.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButton11.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButton11.TextShadow = System.Drawing.Color.Black
        Me.MyButton11.TextShadowShow = True
        '
        'MyButton10
        '
        Me.MyButton10.BorderColor = System.Drawing.Color.MediumSlateBlue
        DesignerRectTracker65.IsActive = False
        DesignerRectTracker65.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker65.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton10.CenterPtTracker = DesignerRectTracker65
        cBlendItems8.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(239, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(234, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(225, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        cBlendItems8.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4377224!, 1.0!}
        Me.MyButton10.ColorFillBlend = cBlendItems8
        Me.MyButton10.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButton10.Corners.All = CType(11, Short)
        Me.MyButton10.Corners.LowerLeft = CType(11, Short)
        Me.MyButton10.Corners.LowerRight = CType(11, Short)
        Me.MyButton10.Corners.UpperLeft = CType(11, Short)
        Me.MyButton10.Corners.UpperRight = CType(11, Short)
        Me.MyButton10.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButton10.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButton10.FocalPoints.CenterPtX = 0.7410714!
        Me.MyButton10.FocalPoints.CenterPtY = 1.0!
        Me.MyButton10.FocalPoints.FocusPtX = 1.0!
        Me.MyButton10.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker66.IsActive = False
        DesignerRectTracker66.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker66.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton10.FocusPtTracker = DesignerRectTracker66
        Me.MyButton10.Font = New System.Drawing.Font("Comic Sans MS", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButton10.ForeColor = System.Drawing.Color.Gold
        Me.MyButton10.Image = Nothing
        Me.MyButton10.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton10.ImageIndex = 0
        Me.MyButton10.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButton10.Location = New System.Drawing.Point(18, 45)
        Me.MyButton10.Name = "MyButton10"
        Me.MyButton10.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButton10.SideImage = Nothing
        Me.MyButton10.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButton10.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButton10.Size = New System.Drawing.Size(112, 24)
        Me.MyButton10.TabIndex = 12
        Me.MyButton10.Text = "Open"
        Me.MyButton10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton10.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButton10.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButton10.TextShadow = System.Drawing.Color.Black
        Me.MyButton10.TextShadowShow = True
        '
        'MyButtonBubble
        '
        Me.MyButtonBubble.BackColor = System.Drawing.Color.Transparent
        Me.MyButtonBubble.BorderShow = False
        DesignerRectTracker35.IsActive = False
        DesignerRectTracker35.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker35.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonBubble.CenterPtTracker = DesignerRectTracker35
        cBlendItems9.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))}
        cBlendItems9.iPoint = New Single() {0.0!, 0.1734317!, 1.0!}
        Me.MyButtonBubble.ColorFillBlend = cBlendItems9
        Me.MyButtonBubble.ColorFillSolid = System.Drawing.Color.Blue
        Me.MyButtonBubble.Corners.All = CType(6, Short)
        Me.MyButtonBubble.Corners.LowerLeft = CType(6, Short)
        Me.MyButtonBubble.Corners.LowerRight = CType(6, Short)
        Me.MyButtonBubble.Corners.UpperLeft = CType(6, Short)
        Me.MyButtonBubble.Corners.UpperRight = CType(6, Short)
        Me.MyButtonBubble.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.MyButtonBubble.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.MyButtonBubble.FocalPoints.CenterPtX = 0.56!
        Me.MyButtonBubble.FocalPoints.CenterPtY = 0.5066667!
        Me.MyButtonBubble.FocalPoints.FocusPtX = 0.0!
        Me.MyButtonBubble.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker36.IsActive = False
        DesignerRectTracker36.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker36.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonBubble.FocusPtTracker = DesignerRectTracker36
        Me.MyButtonBubble.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButtonBubble.ForeColor = System.Drawing.Color.AliceBlue
        Me.MyButtonBubble.Image = Nothing
        Me.MyButtonBubble.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonBubble.ImageIndex = 0
        Me.MyButtonBubble.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonBubble.Location = New System.Drawing.Point(469, 102)
        Me.MyButtonBubble.Name = "MyButtonBubble"
        Me.MyButtonBubble.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.MyButtonBubble.SideImage = CType(resources.GetObject("MyButtonBubble.SideImage"), System.Drawing.Image)
        Me.MyButtonBubble.SideImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonBubble.SideImageSize = New System.Drawing.Size(75, 75)
        Me.MyButtonBubble.Size = New System.Drawing.Size(75, 75)
        Me.MyButtonBubble.TabIndex = 12
        Me.MyButtonBubble.Text = "Bubble"
        Me.MyButtonBubble.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonBubble.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButtonBubble.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButtonBubble.TextShadow = System.Drawing.Color.Navy
        Me.MyButtonBubble.TextShadowShow = True
        '
        'MyButtonGDExit
        '
        Me.MyButtonGDExit.BorderColor = System.Drawing.Color.Indigo
        DesignerRectTracker37.IsActive = False
        DesignerRectTracker37.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker37.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonGDExit.CenterPtTracker = DesignerRectTracker37
        cBlendItems10.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(216, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(211, Byte), Integer))}
        cBlendItems10.iPoint = New Single() {0.0!, 1.0!}
        Me.MyButtonGDExit.ColorFillBlend = cBlendItems10
        Me.MyButtonGDExit.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonGDExit.Corners.All = CType(6, Short)
        Me.MyButtonGDExit.Corners.LowerLeft = CType(6, Short)
        Me.MyButtonGDExit.Corners.LowerRight = CType(6, Short)
        Me.MyButtonGDExit.Corners.UpperLeft = CType(6, Short)
        Me.MyButtonGDExit.Corners.UpperRight = CType(6, Short)
        Me.MyButtonGDExit.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButtonGDExit.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.MyButtonGDExit.FocalPoints.CenterPtX = 0.5!
        Me.MyButtonGDExit.FocalPoints.CenterPtY = 0.5!
        Me.MyButtonGDExit.FocalPoints.FocusPtX = 0.0!
        Me.MyButtonGDExit.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker38.IsActive = False
        DesignerRectTracker38.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker38.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonGDExit.FocusPtTracker = DesignerRectTracker38
        Me.MyButtonGDExit.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButtonGDExit.ForeColor = System.Drawing.Color.Indigo
        Me.MyButtonGDExit.Image = Nothing
        Me.MyButtonGDExit.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonGDExit.ImageIndex = 0
        Me.MyButtonGDExit.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonGDExit.Location = New System.Drawing.Point(446, 195)
        Me.MyButtonGDExit.Name = "MyButtonGDExit"
        Me.MyButtonGDExit.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButtonGDExit.SideImage = CType(resources.GetObject("MyButtonGDExit.SideImage"), System.Drawing.Image)
        Me.MyButtonGDExit.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButtonGDExit.SideImageSize = New System.Drawing.Size(60, 50)
        Me.MyButtonGDExit.Size = New System.Drawing.Size(129, 61)
        Me.MyButtonGDExit.TabIndex = 14
        Me.MyButtonGDExit.Text = "Gonzo Diver EXIT"
        Me.MyButtonGDExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonGDExit.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButtonGDExit.TextMargin = New System.Windows.Forms.Padding(60, 0, 0, 0)
        Me.MyButtonGDExit.TextShadow = System.Drawing.Color.Thistle
        Me.MyButtonGDExit.TextShadowShow = True
        '
        'MyButtonJack
        '
        Me.MyButtonJack.BackColor = System.Drawing.Color.Transparent
        Me.MyButtonJack.BorderColor = System.Drawing.Color.Silver
        DesignerRectTracker39.IsActive = False
        DesignerRectTracker39.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker39.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonJack.CenterPtTracker = DesignerRectTracker39
        cBlendItems11.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        cBlendItems11.iPoint = New Single() {0.0!, 1.0!}
        Me.MyButtonJack.ColorFillBlend = cBlendItems11
        Me.MyButtonJack.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonJack.Corners.All = CType(6, Short)
        Me.MyButtonJack.Corners.LowerLeft = CType(6, Short)
        Me.MyButtonJack.Corners.LowerRight = CType(6, Short)
        Me.MyButtonJack.Corners.UpperLeft = CType(6, Short)
        Me.MyButtonJack.Corners.UpperRight = CType(6, Short)
        Me.MyButtonJack.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButtonJack.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButtonJack.FocalPoints.CenterPtX = 0.5!
        Me.MyButtonJack.FocalPoints.CenterPtY = 0.5!
        Me.MyButtonJack.FocalPoints.FocusPtX = 0.0!
        Me.MyButtonJack.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker40.IsActive = False
        DesignerRectTracker40.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker40.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonJack.FocusPtTracker = DesignerRectTracker40
        Me.MyButtonJack.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButtonJack.Image = Nothing
        Me.MyButtonJack.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonJack.ImageIndex = 0
        Me.MyButtonJack.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonJack.Location = New System.Drawing.Point(199, 100)
        Me.MyButtonJack.Name = "MyButtonJack"
        Me.MyButtonJack.Padding = New System.Windows.Forms.Padding(0, 8, 30, 8)
        Me.MyButtonJack.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButtonJack.SideImage = CType(resources.GetObject("MyButtonJack.SideImage"), System.Drawing.Image)
        Me.MyButtonJack.SideImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MyButtonJack.SideImageSize = New System.Drawing.Size(40, 40)
        Me.MyButtonJack.Size = New System.Drawing.Size(118, 46)
        Me.MyButtonJack.TabIndex = 2
        Me.MyButtonJack.Text = "Jack"
        Me.MyButtonJack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonJack.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButtonJack.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButtonJack.TextShadow = System.Drawing.Color.Silver
        Me.MyButtonJack.TextShadowShow = True
        '
        'MyButtonBob
        '
        Me.MyButtonBob.BackColor = System.Drawing.Color.Transparent
        Me.MyButtonBob.BorderColor = System.Drawing.Color.DarkBlue
        Me.MyButtonBob.BorderShow = False
        DesignerRectTracker41.IsActive = False
        DesignerRectTracker41.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker41.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonBob.CenterPtTracker = DesignerRectTracker41
        cBlendItems12.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(255, Byte), Integer))}
        cBlendItems12.iPoint = New Single() {0.0!, 0.1541219!, 0.2177122!, 0.2583026!, 1.0!}
        Me.MyButtonBob.ColorFillBlend = cBlendItems12
        Me.MyButtonBob.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonBob.Corners.All = CType(0, Short)
        Me.MyButtonBob.Corners.LowerLeft = CType(0, Short)
        Me.MyButtonBob.Corners.LowerRight = CType(0, Short)
        Me.MyButtonBob.Corners.UpperLeft = CType(0, Short)
        Me.MyButtonBob.Corners.UpperRight = CType(0, Short)
        Me.MyButtonBob.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.MyButtonBob.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.MyButtonBob.FocalPoints.CenterPtX = 0.6146342!
        Me.MyButtonBob.FocalPoints.CenterPtY = 0.2248062!
        Me.MyButtonBob.FocalPoints.FocusPtX = 0.618!
        Me.MyButtonBob.FocalPoints.FocusPtY = 0.098!
        DesignerRectTracker42.IsActive = False
        DesignerRectTracker42.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker42.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonBob.FocusPtTracker = DesignerRectTracker42
        Me.MyButtonBob.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButtonBob.ForeColor = System.Drawing.Color.Yellow
        Me.MyButtonBob.Image = Nothing
        Me.MyButtonBob.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonBob.ImageIndex = 0
        Me.MyButtonBob.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonBob.Location = New System.Drawing.Point(355, 18)
        Me.MyButtonBob.Name = "MyButtonBob"
        Me.MyButtonBob.Padding = New System.Windows.Forms.Padding(60, 0, 0, 70)
        Me.MyButtonBob.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButtonBob.SideImage = CType(resources.GetObject("MyButtonBob.SideImage"), System.Drawing.Image)
        Me.MyButtonBob.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButtonBob.SideImageSize = New System.Drawing.Size(125, 125)
        Me.MyButtonBob.Size = New System.Drawing.Size(205, 129)
        Me.MyButtonBob.TabIndex = 2
        Me.MyButtonBob.Text = "Sponge Bob"
        Me.MyButtonBob.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonBob.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButtonBob.TextMargin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.MyButtonBob.TextShadow = System.Drawing.Color.LightGray
        '
        'MyButtonDuhMan
        '
        Me.MyButtonDuhMan.BorderColor = System.Drawing.Color.DarkBlue
        DesignerRectTracker43.IsActive = False
        DesignerRectTracker43.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker43.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonDuhMan.CenterPtTracker = DesignerRectTracker43
        cBlendItems13.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))}
        cBlendItems13.iPoint = New Single() {0.0!, 1.0!}
        Me.MyButtonDuhMan.ColorFillBlend = cBlendItems13
        Me.MyButtonDuhMan.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonDuhMan.Corners.All = CType(6, Short)
        Me.MyButtonDuhMan.Corners.LowerLeft = CType(6, Short)
        Me.MyButtonDuhMan.Corners.LowerRight = CType(6, Short)
        Me.MyButtonDuhMan.Corners.UpperLeft = CType(6, Short)
        Me.MyButtonDuhMan.Corners.UpperRight = CType(6, Short)
        Me.MyButtonDuhMan.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButtonDuhMan.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.MyButtonDuhMan.FocalPoints.CenterPtX = 0.5!
        Me.MyButtonDuhMan.FocalPoints.CenterPtY = 0.5!
        Me.MyButtonDuhMan.FocalPoints.FocusPtX = 0.0!
        Me.MyButtonDuhMan.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker44.IsActive = False
        DesignerRectTracker44.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker44.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonDuhMan.FocusPtTracker = DesignerRectTracker44
        Me.MyButtonDuhMan.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButtonDuhMan.ForeColor = System.Drawing.Color.Red
        Me.MyButtonDuhMan.Image = Nothing
        Me.MyButtonDuhMan.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonDuhMan.ImageIndex = 0
        Me.MyButtonDuhMan.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonDuhMan.Location = New System.Drawing.Point(23, 163)
        Me.MyButtonDuhMan.Name = "MyButtonDuhMan"
        Me.MyButtonDuhMan.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButtonDuhMan.SideImage = CType(resources.GetObject("MyButtonDuhMan.SideImage"), System.Drawing.Image)
        Me.MyButtonDuhMan.SideImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.MyButtonDuhMan.SideImageSize = New System.Drawing.Size(60, 75)
        Me.MyButtonDuhMan.Size = New System.Drawing.Size(181, 83)
        Me.MyButtonDuhMan.TabIndex = 13
        Me.MyButtonDuhMan.Text = "Starman Homer"
        Me.MyButtonDuhMan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonDuhMan.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButtonDuhMan.TextMargin = New System.Windows.Forms.Padding(60, 0, 0, 0)
        Me.MyButtonDuhMan.TextShadow = System.Drawing.Color.LightSteelBlue
        Me.MyButtonDuhMan.TextShadowShow = True
        '
        'MyButtonHHG
        '
        Me.MyButtonHHG.BackColor = System.Drawing.Color.Transparent
        Me.MyButtonHHG.BorderColor = System.Drawing.Color.DarkGreen
        DesignerRectTracker45.IsActive = False
        DesignerRectTracker45.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker45.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonHHG.CenterPtTracker = DesignerRectTracker45
        cBlendItems14.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))}
        cBlendItems14.iPoint = New Single() {0.0!, 1.0!}
        Me.MyButtonHHG.ColorFillBlend = cBlendItems14
        Me.MyButtonHHG.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonHHG.Corners.All = CType(6, Short)
        Me.MyButtonHHG.Corners.LowerLeft = CType(6, Short)
        Me.MyButtonHHG.Corners.LowerRight = CType(6, Short)
        Me.MyButtonHHG.Corners.UpperLeft = CType(6, Short)
        Me.MyButtonHHG.Corners.UpperRight = CType(6, Short)
        Me.MyButtonHHG.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButtonHHG.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButtonHHG.FocalPoints.CenterPtX = 0.5!
        Me.MyButtonHHG.FocalPoints.CenterPtY = 0.5!
        Me.MyButtonHHG.FocalPoints.FocusPtX = 0.0!
        Me.MyButtonHHG.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker46.IsActive = False
        DesignerRectTracker46.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker46.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonHHG.FocusPtTracker = DesignerRectTracker46
        Me.MyButtonHHG.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButtonHHG.ForeColor = System.Drawing.Color.Red
        Me.MyButtonHHG.Image = Nothing
        Me.MyButtonHHG.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonHHG.ImageIndex = 0
        Me.MyButtonHHG.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonHHG.Location = New System.Drawing.Point(243, 152)
        Me.MyButtonHHG.Name = "MyButtonHHG"
        Me.MyButtonHHG.Padding = New System.Windows.Forms.Padding(0, 35, 0, 0)
        Me.MyButtonHHG.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.MyButtonHHG.SideImage = CType(resources.GetObject("MyButtonHHG.SideImage"), System.Drawing.Image)
        Me.MyButtonHHG.SideImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.MyButtonHHG.SideImageSize = New System.Drawing.Size(75, 50)
        Me.MyButtonHHG.Size = New System.Drawing.Size(181, 92)
        Me.MyButtonHHG.TabIndex = 2
        Me.MyButtonHHG.Text = "Don't Panic!"
        Me.MyButtonHHG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonHHG.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButtonHHG.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButtonHHG.TextShadow = System.Drawing.Color.LightGray
        Me.MyButtonHHG.TextShadowShow = True
        '
        'MyButtonBB
        '
        DesignerRectTracker47.IsActive = False
        DesignerRectTracker47.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker47.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonBB.CenterPtTracker = DesignerRectTracker47
        cBlendItems15.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(19, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))}
        cBlendItems15.iPoint = New Single() {0.0!, 0.5092251!, 1.0!}
        Me.MyButtonBB.ColorFillBlend = cBlendItems15
        Me.MyButtonBB.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonBB.Corners.All = CType(25, Short)
        Me.MyButtonBB.Corners.LowerLeft = CType(25, Short)
        Me.MyButtonBB.Corners.LowerRight = CType(25, Short)
        Me.MyButtonBB.Corners.UpperLeft = CType(25, Short)
        Me.MyButtonBB.Corners.UpperRight = CType(25, Short)
        Me.MyButtonBB.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButtonBB.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.MyButtonBB.FocalPoints.CenterPtX = 0.5!
        Me.MyButtonBB.FocalPoints.CenterPtY = 0.5!
        Me.MyButtonBB.FocalPoints.FocusPtX = 0.0!
        Me.MyButtonBB.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker48.IsActive = False
        DesignerRectTracker48.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker48.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonBB.FocusPtTracker = DesignerRectTracker48
        Me.MyButtonBB.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButtonBB.ForeColor = System.Drawing.Color.SandyBrown
        Me.MyButtonBB.Image = Nothing
        Me.MyButtonBB.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonBB.ImageIndex = 0
        Me.MyButtonBB.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonBB.Location = New System.Drawing.Point(23, 20)
        Me.MyButtonBB.Name = "MyButtonBB"
        Me.MyButtonBB.Padding = New System.Windows.Forms.Padding(85, 18, 0, 42)
        Me.MyButtonBB.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButtonBB.SideImage = CType(resources.GetObject("MyButtonBB.SideImage"), System.Drawing.Image)
        Me.MyButtonBB.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButtonBB.SideImageSize = New System.Drawing.Size(100, 103)
        Me.MyButtonBB.Size = New System.Drawing.Size(239, 111)
        Me.MyButtonBB.TabIndex = 3
        Me.MyButtonBB.Text = "Memory Lane"
        Me.MyButtonBB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonBB.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButtonBB.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButtonBB.TextShadow = System.Drawing.Color.DarkGreen
        Me.MyButtonBB.TextShadowShow = True
        '
        'MyButtonOverPanel2
        '
        Me.MyButtonOverPanel2.BackColor = System.Drawing.Color.Transparent
        Me.MyButtonOverPanel2.BorderColor = System.Drawing.Color.LightSteelBlue
        DesignerRectTracker1.IsActive = False
        DesignerRectTracker1.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker1.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonOverPanel2.CenterPtTracker = DesignerRectTracker1
        cBlendItems16.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(65, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(225, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(139, Byte), Integer))}
        cBlendItems16.iPoint = New Single() {0.0!, 0.501845!, 1.0!}
        Me.MyButtonOverPanel2.ColorFillBlend = cBlendItems16
        Me.MyButtonOverPanel2.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonOverPanel2.Corners.All = CType(6, Short)
        Me.MyButtonOverPanel2.Corners.LowerLeft = CType(6, Short)
        Me.MyButtonOverPanel2.Corners.LowerRight = CType(6, Short)
        Me.MyButtonOverPanel2.Corners.UpperLeft = CType(6, Short)
        Me.MyButtonOverPanel2.Corners.UpperRight = CType(6, Short)
        Me.MyButtonOverPanel2.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButtonOverPanel2.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButtonOverPanel2.FocalPoints.CenterPtX = 0.5!
        Me.MyButtonOverPanel2.FocalPoints.CenterPtY = 0.5!
        Me.MyButtonOverPanel2.FocalPoints.FocusPtX = 0.0!
        Me.MyButtonOverPanel2.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker2.IsActive = False
        DesignerRectTracker2.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker2.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonOverPanel2.FocusPtTracker = DesignerRectTracker2
        Me.MyButtonOverPanel2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButtonOverPanel2.Image = Nothing
        Me.MyButtonOverPanel2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonOverPanel2.ImageIndex = 0
        Me.MyButtonOverPanel2.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonOverPanel2.Location = New System.Drawing.Point(211, 8)
        Me.MyButtonOverPanel2.Name = "MyButtonOverPanel2"
        Me.MyButtonOverPanel2.Padding = New System.Windows.Forms.Padding(0, 40, 0, 0)
        Me.MyButtonOverPanel2.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButtonOverPanel2.SideImage = CType(resources.GetObject("MyButtonOverPanel2.SideImage"), System.Drawing.Image)
        Me.MyButtonOverPanel2.SideImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.MyButtonOverPanel2.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButtonOverPanel2.Size = New System.Drawing.Size(67, 91)
        Me.MyButtonOverPanel2.TabIndex = 2
        Me.MyButtonOverPanel2.Text = "MyButton Side Image"
        Me.MyButtonOverPanel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonOverPanel2.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButtonOverPanel2.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButtonOverPanel2.TextShadow = System.Drawing.Color.LightGray
        Me.MyButtonOverPanel2.TextShadowShow = True
        '
        'MyButtonOverPanel3
        '
        Me.MyButtonOverPanel3.BackColor = System.Drawing.Color.Transparent
        Me.MyButtonOverPanel3.BorderColor = System.Drawing.Color.BlueViolet
        DesignerRectTracker3.IsActive = False
        DesignerRectTracker3.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker3.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonOverPanel3.CenterPtTracker = DesignerRectTracker3
        cBlendItems17.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(65, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(225, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(139, Byte), Integer))}
        cBlendItems17.iPoint = New Single() {0.0!, 0.4833948!, 1.0!}
        Me.MyButtonOverPanel3.ColorFillBlend = cBlendItems17
        Me.MyButtonOverPanel3.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonOverPanel3.Corners.All = CType(6, Short)
        Me.MyButtonOverPanel3.Corners.LowerLeft = CType(6, Short)
        Me.MyButtonOverPanel3.Corners.LowerRight = CType(6, Short)
        Me.MyButtonOverPanel3.Corners.UpperLeft = CType(6, Short)
        Me.MyButtonOverPanel3.Corners.UpperRight = CType(6, Short)
        Me.MyButtonOverPanel3.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButtonOverPanel3.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButtonOverPanel3.FocalPoints.CenterPtX = 0.5!
        Me.MyButtonOverPanel3.FocalPoints.CenterPtY = 0.5!
        Me.MyButtonOverPanel3.FocalPoints.FocusPtX = 0.0!
        Me.MyButtonOverPanel3.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker4.IsActive = False
        DesignerRectTracker4.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker4.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonOverPanel3.FocusPtTracker = DesignerRectTracker4
        Me.MyButtonOverPanel3.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButtonOverPanel3.ForeColor = System.Drawing.Color.Lavender
        Me.MyButtonOverPanel3.Image = CType(resources.GetObject("MyButtonOverPanel3.Image"), System.Drawing.Image)
        Me.MyButtonOverPanel3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.MyButtonOverPanel3.ImageIndex = 0
        Me.MyButtonOverPanel3.Imagelist = Me.ImageList1
        Me.MyButtonOverPanel3.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonOverPanel3.Location = New System.Drawing.Point(33, 133)
        Me.MyButtonOverPanel3.Name = "MyButtonOverPanel3"
        Me.MyButtonOverPanel3.Padding = New System.Windows.Forms.Padding(42, 6, 10, 6)
        Me.MyButtonOverPanel3.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButtonOverPanel3.SideImage = CType(resources.GetObject("MyButtonOverPanel3.SideImage"), System.Drawing.Image)
        Me.MyButtonOverPanel3.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButtonOverPanel3.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButtonOverPanel3.Size = New System.Drawing.Size(206, 51)
        Me.MyButtonOverPanel3.TabIndex = 2
        Me.MyButtonOverPanel3.Text = "MyButton both Images"
        Me.MyButtonOverPanel3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.MyButtonOverPanel3.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButtonOverPanel3.TextMargin = New System.Windows.Forms.Padding(2)
        Me.MyButtonOverPanel3.TextShadow = System.Drawing.Color.LightGray
        '
        'MyButtonOverPanel1
        '
        Me.MyButtonOverPanel1.BackColor = System.Drawing.Color.Transparent
        Me.MyButtonOverPanel1.BorderColor = System.Drawing.Color.White
        DesignerRectTracker5.IsActive = False
        DesignerRectTracker5.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker5.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonOverPanel1.CenterPtTracker = DesignerRectTracker5
        cBlendItems18.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(65, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(225, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))}
        cBlendItems18.iPoint = New Single() {0.0!, 0.5092251!, 1.0!}
        Me.MyButtonOverPanel1.ColorFillBlend = cBlendItems18
        Me.MyButtonOverPanel1.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonOverPanel1.Corners.All = CType(6, Short)
        Me.MyButtonOverPanel1.Corners.LowerLeft = CType(6, Short)
        Me.MyButtonOverPanel1.Corners.LowerRight = CType(6, Short)
        Me.MyButtonOverPanel1.Corners.UpperLeft = CType(6, Short)
        Me.MyButtonOverPanel1.Corners.UpperRight = CType(6, Short)
        Me.MyButtonOverPanel1.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButtonOverPanel1.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButtonOverPanel1.FocalPoints.CenterPtX = 0.5!
        Me.MyButtonOverPanel1.FocalPoints.CenterPtY = 0.5!
        Me.MyButtonOverPanel1.FocalPoints.FocusPtX = 0.0!
        Me.MyButtonOverPanel1.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker6.IsActive = False
        DesignerRectTracker6.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker6.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonOverPanel1.FocusPtTracker = DesignerRectTracker6
        Me.MyButtonOverPanel1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButtonOverPanel1.ForeColor = System.Drawing.Color.White
        Me.MyButtonOverPanel1.Image = CType(resources.GetObject("MyButtonOverPanel1.Image"), System.Drawing.Image)
        Me.MyButtonOverPanel1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MyButtonOverPanel1.ImageIndex = 0
        Me.MyButtonOverPanel1.Imagelist = Me.ImageList1
        Me.MyButtonOverPanel1.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonOverPanel1.Location = New System.Drawing.Point(21, 18)
        Me.MyButtonOverPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.MyButtonOverPanel1.Name = "MyButtonOverPanel1"
        Me.MyButtonOverPanel1.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButtonOverPanel1.SideImage = Nothing
        Me.MyButtonOverPanel1.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButtonOverPanel1.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButtonOverPanel1.Size = New System.Drawing.Size(136, 51)
        Me.MyButtonOverPanel1.TabIndex = 0
        Me.MyButtonOverPanel1.Text = "MyButton w/ image"
        Me.MyButtonOverPanel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonOverPanel1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.MyButtonOverPanel1.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButtonOverPanel1.TextShadowShow = True
        '
        'MyButtonMoveCenter
        '
        DesignerRectTracker49.IsActive = False
        DesignerRectTracker49.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker49.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonMoveCenter.CenterPtTracker = DesignerRectTracker49
        cBlendItems19.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))}
        cBlendItems19.iPoint = New Single() {0.0!, 1.0!}
        Me.MyButtonMoveCenter.ColorFillBlend = cBlendItems19
        Me.MyButtonMoveCenter.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonMoveCenter.Corners.All = CType(6, Short)
        Me.MyButtonMoveCenter.Corners.LowerLeft = CType(6, Short)
        Me.MyButtonMoveCenter.Corners.LowerRight = CType(6, Short)
        Me.MyButtonMoveCenter.Corners.UpperLeft = CType(6, Short)
        Me.MyButtonMoveCenter.Corners.UpperRight = CType(6, Short)
        Me.MyButtonMoveCenter.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.MyButtonMoveCenter.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButtonMoveCenter.FocalPoints.CenterPtX = 0.5!
        Me.MyButtonMoveCenter.FocalPoints.CenterPtY = 0.5!
        Me.MyButtonMoveCenter.FocalPoints.FocusPtX = 0.0!
        Me.MyButtonMoveCenter.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker50.IsActive = False
        DesignerRectTracker50.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker50.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonMoveCenter.FocusPtTracker = DesignerRectTracker50
        Me.MyButtonMoveCenter.Image = Nothing
        Me.MyButtonMoveCenter.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonMoveCenter.ImageIndex = 0
        Me.MyButtonMoveCenter.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonMoveCenter.Location = New System.Drawing.Point(164, 55)
        Me.MyButtonMoveCenter.Name = "MyButtonMoveCenter"
        Me.MyButtonMoveCenter.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.MyButtonMoveCenter.SideImage = Nothing
        Me.MyButtonMoveCenter.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButtonMoveCenter.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButtonMoveCenter.Size = New System.Drawing.Size(27, 27)
        Me.MyButtonMoveCenter.TabIndex = 15
        Me.MyButtonMoveCenter.Text = ""
        Me.MyButtonMoveCenter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonMoveCenter.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButtonMoveCenter.TextMargin = New System.Windows.Forms.Padding(0)
        '
        'MyButtonMoveDn
        '
        DesignerRectTracker51.IsActive = False
        DesignerRectTracker51.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker51.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonMoveDn.CenterPtTracker = DesignerRectTracker51
        cBlendItems20.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))}
        cBlendItems20.iPoint = New Single() {0.0!, 1.0!}
        Me.MyButtonMoveDn.ColorFillBlend = cBlendItems20
        Me.MyButtonMoveDn.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonMoveDn.Corners.All = CType(6, Short)
        Me.MyButtonMoveDn.Corners.LowerLeft = CType(6, Short)
        Me.MyButtonMoveDn.Corners.LowerRight = CType(6, Short)
        Me.MyButtonMoveDn.Corners.UpperLeft = CType(6, Short)
        Me.MyButtonMoveDn.Corners.UpperRight = CType(6, Short)
        Me.MyButtonMoveDn.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.MyButtonMoveDn.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButtonMoveDn.FocalPoints.CenterPtX = 0.5!
        Me.MyButtonMoveDn.FocalPoints.CenterPtY = 0.4!
        Me.MyButtonMoveDn.FocalPoints.FocusPtX = 0.1!
        Me.MyButtonMoveDn.FocalPoints.FocusPtY = 0.3!
        DesignerRectTracker52.IsActive = False
        DesignerRectTracker52.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker52.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonMoveDn.FocusPtTracker = DesignerRectTracker52
        Me.MyButtonMoveDn.Image = Nothing
        Me.MyButtonMoveDn.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonMoveDn.ImageIndex = 0
        Me.MyButtonMoveDn.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonMoveDn.Location = New System.Drawing.Point(162, 86)
        Me.MyButtonMoveDn.Name = "MyButtonMoveDn"
        Me.MyButtonMoveDn.Shape = CustomControlsLib.MyButton.eShape.TriangleDown
        Me.MyButtonMoveDn.SideImage = Nothing
        Me.MyButtonMoveDn.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButtonMoveDn.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButtonMoveDn.Size = New System.Drawing.Size(30, 40)
        Me.MyButtonMoveDn.TabIndex = 15
        Me.MyButtonMoveDn.Text = ""
        Me.MyButtonMoveDn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonMoveDn.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButtonMoveDn.TextMargin = New System.Windows.Forms.Padding(0)
        '
        'MyButtonMoveUp
        '
        DesignerRectTracker53.IsActive = False
        DesignerRectTracker53.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker53.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonMoveUp.CenterPtTracker = DesignerRectTracker53
        cBlendItems21.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))}
        cBlendItems21.iPoint = New Single() {0.0!, 1.0!}
        Me.MyButtonMoveUp.ColorFillBlend = cBlendItems21
        Me.MyButtonMoveUp.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonMoveUp.Corners.All = CType(6, Short)
        Me.MyButtonMoveUp.Corners.LowerLeft = CType(6, Short)
        Me.MyButtonMoveUp.Corners.LowerRight = CType(6, Short)
        Me.MyButtonMoveUp.Corners.UpperLeft = CType(6, Short)
        Me.MyButtonMoveUp.Corners.UpperRight = CType(6, Short)
        Me.MyButtonMoveUp.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.MyButtonMoveUp.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButtonMoveUp.FocalPoints.CenterPtX = 0.5!
        Me.MyButtonMoveUp.FocalPoints.CenterPtY = 0.7!
        Me.MyButtonMoveUp.FocalPoints.FocusPtX = 0.1!
        Me.MyButtonMoveUp.FocalPoints.FocusPtY = 0.3!
        DesignerRectTracker54.IsActive = False
        DesignerRectTracker54.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker54.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonMoveUp.FocusPtTracker = DesignerRectTracker54
        Me.MyButtonMoveUp.Image = Nothing
        Me.MyButtonMoveUp.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonMoveUp.ImageIndex = 0
        Me.MyButtonMoveUp.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonMoveUp.Location = New System.Drawing.Point(162, 12)
        Me.MyButtonMoveUp.Name = "MyButtonMoveUp"
        Me.MyButtonMoveUp.Shape = CustomControlsLib.MyButton.eShape.TriangleUp
        Me.MyButtonMoveUp.SideImage = Nothing
        Me.MyButtonMoveUp.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButtonMoveUp.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButtonMoveUp.Size = New System.Drawing.Size(30, 40)
        Me.MyButtonMoveUp.TabIndex = 15
        Me.MyButtonMoveUp.Text = ""
        Me.MyButtonMoveUp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonMoveUp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButtonMoveUp.TextMargin = New System.Windows.Forms.Padding(0)
        '
        'MyButtonMoveRight
        '
        DesignerRectTracker55.IsActive = False
        DesignerRectTracker55.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker55.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonMoveRight.CenterPtTracker = DesignerRectTracker55
        cBlendItems22.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))}
        cBlendItems22.iPoint = New Single() {0.0!, 1.0!}
        Me.MyButtonMoveRight.ColorFillBlend = cBlendItems22
        Me.MyButtonMoveRight.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonMoveRight.Corners.All = CType(6, Short)
        Me.MyButtonMoveRight.Corners.LowerLeft = CType(6, Short)
        Me.MyButtonMoveRight.Corners.LowerRight = CType(6, Short)
        Me.MyButtonMoveRight.Corners.UpperLeft = CType(6, Short)
        Me.MyButtonMoveRight.Corners.UpperRight = CType(6, Short)
        Me.MyButtonMoveRight.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.MyButtonMoveRight.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButtonMoveRight.FocalPoints.CenterPtX = 0.2!
        Me.MyButtonMoveRight.FocalPoints.CenterPtY = 0.5!
        Me.MyButtonMoveRight.FocalPoints.FocusPtX = 0.1!
        Me.MyButtonMoveRight.FocalPoints.FocusPtY = 0.3!
        DesignerRectTracker56.IsActive = False
        DesignerRectTracker56.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker56.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonMoveRight.FocusPtTracker = DesignerRectTracker56
        Me.MyButtonMoveRight.Image = Nothing
        Me.MyButtonMoveRight.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonMoveRight.ImageIndex = 0
        Me.MyButtonMoveRight.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonMoveRight.Location = New System.Drawing.Point(196, 54)
        Me.MyButtonMoveRight.Name = "MyButtonMoveRight"
        Me.MyButtonMoveRight.Shape = CustomControlsLib.MyButton.eShape.TriangleRight
        Me.MyButtonMoveRight.SideImage = Nothing
        Me.MyButtonMoveRight.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButtonMoveRight.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButtonMoveRight.Size = New System.Drawing.Size(49, 30)
        Me.MyButtonMoveRight.TabIndex = 15
        Me.MyButtonMoveRight.Text = ""
        Me.MyButtonMoveRight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonMoveRight.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButtonMoveRight.TextMargin = New System.Windows.Forms.Padding(0)
        '
        'MyButtonMoveLeft
        '
        DesignerRectTracker57.IsActive = False
        DesignerRectTracker57.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker57.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonMoveLeft.CenterPtTracker = DesignerRectTracker57
        cBlendItems23.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))}
        cBlendItems23.iPoint = New Single() {0.0!, 1.0!}
        Me.MyButtonMoveLeft.ColorFillBlend = cBlendItems23
        Me.MyButtonMoveLeft.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonMoveLeft.Corners.All = CType(6, Short)
        Me.MyButtonMoveLeft.Corners.LowerLeft = CType(6, Short)
        Me.MyButtonMoveLeft.Corners.LowerRight = CType(6, Short)
        Me.MyButtonMoveLeft.Corners.UpperLeft = CType(6, Short)
        Me.MyButtonMoveLeft.Corners.UpperRight = CType(6, Short)
        Me.MyButtonMoveLeft.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.MyButtonMoveLeft.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButtonMoveLeft.FocalPoints.CenterPtX = 0.7!
        Me.MyButtonMoveLeft.FocalPoints.CenterPtY = 0.5!
        Me.MyButtonMoveLeft.FocalPoints.FocusPtX = 0.3!
        Me.MyButtonMoveLeft.FocalPoints.FocusPtY = 0.1!
        DesignerRectTracker58.IsActive = False
        DesignerRectTracker58.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker58.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonMoveLeft.FocusPtTracker = DesignerRectTracker58
        Me.MyButtonMoveLeft.Image = Nothing
        Me.MyButtonMoveLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonMoveLeft.ImageIndex = 0
        Me.MyButtonMoveLeft.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonMoveLeft.Location = New System.Drawing.Point(110, 54)
        Me.MyButtonMoveLeft.Name = "MyButtonMoveLeft"
        Me.MyButtonMoveLeft.Shape = CustomControlsLib.MyButton.eShape.TriangleLeft
        Me.MyButtonMoveLeft.SideImage = Nothing
        Me.MyButtonMoveLeft.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButtonMoveLeft.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButtonMoveLeft.Size = New System.Drawing.Size(49, 30)
        Me.MyButtonMoveLeft.TabIndex = 15
        Me.MyButtonMoveLeft.Text = ""
        Me.MyButtonMoveLeft.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonMoveLeft.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButtonMoveLeft.TextMargin = New System.Windows.Forms.Padding(0)
        '
        'MyButtonCustom
        '
        Me.MyButtonCustom.BackColor = System.Drawing.Color.Transparent
        Me.MyButtonCustom.BorderColor = System.Drawing.Color.DarkBlue
        DesignerRectTracker25.IsActive = False
        DesignerRectTracker25.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker25.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonCustom.CenterPtTracker = DesignerRectTracker25
        cBlendItems24.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(176, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(222, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(237, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))}
        cBlendItems24.iPoint = New Single() {0.0!, 0.3978495!, 0.5907474!, 0.6548043!, 1.0!}
        Me.MyButtonCustom.ColorFillBlend = cBlendItems24
        Me.MyButtonCustom.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonCustom.Corners.All = CType(-1, Short)
        Me.MyButtonCustom.Corners.LowerLeft = CType(16, Short)
        Me.MyButtonCustom.Corners.LowerRight = CType(15, Short)
        Me.MyButtonCustom.Corners.UpperLeft = CType(16, Short)
        Me.MyButtonCustom.Corners.UpperRight = CType(15, Short)
        Me.MyButtonCustom.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.MyButtonCustom.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButtonCustom.FocalPoints.CenterPtX = 0.4782609!
        Me.MyButtonCustom.FocalPoints.CenterPtY = 0.0!
        Me.MyButtonCustom.FocalPoints.FocusPtX = 1.0!
        Me.MyButtonCustom.FocalPoints.FocusPtY = 0.2619048!
        DesignerRectTracker26.IsActive = False
        DesignerRectTracker26.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker26.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonCustom.FocusPtTracker = DesignerRectTracker26
        Me.MyButtonCustom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButtonCustom.ForeColor = System.Drawing.Color.White
        Me.MyButtonCustom.Image = CType(resources.GetObject("MyButtonCustom.Image"), System.Drawing.Image)
        Me.MyButtonCustom.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonCustom.ImageIndex = 0
        Me.MyButtonCustom.Imagelist = Me.ImageList1
        Me.MyButtonCustom.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonCustom.Location = New System.Drawing.Point(19, 86)
        Me.MyButtonCustom.Margin = New System.Windows.Forms.Padding(0)
        Me.MyButtonCustom.Name = "MyButtonCustom"
        Me.MyButtonCustom.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButtonCustom.SideImage = Nothing
        Me.MyButtonCustom.SideImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonCustom.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButtonCustom.Size = New System.Drawing.Size(138, 33)
        Me.MyButtonCustom.TabIndex = 0
        Me.MyButtonCustom.Text = "Custom Button"
        Me.MyButtonCustom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonCustom.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.MyButtonCustom.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButtonCustom.TextShadowShow = True
        '
        'MyButtonON
        '
        Me.MyButtonON.BackColor = System.Drawing.Color.Transparent
        Me.MyButtonON.BorderColor = System.Drawing.Color.Green
        DesignerRectTracker27.IsActive = False
        DesignerRectTracker27.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker27.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonON.CenterPtTracker = DesignerRectTracker27
        cBlendItems25.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))}
        cBlendItems25.iPoint = New Single() {0.0!, 1.0!}
        Me.MyButtonON.ColorFillBlend = cBlendItems25
        Me.MyButtonON.ColorFillSolid = System.Drawing.Color.LimeGreen
        Me.MyButtonON.Corners.All = CType(6, Short)
        Me.MyButtonON.Corners.LowerLeft = CType(6, Short)
        Me.MyButtonON.Corners.LowerRight = CType(6, Short)
        Me.MyButtonON.Corners.UpperLeft = CType(6, Short)
        Me.MyButtonON.Corners.UpperRight = CType(6, Short)
        Me.MyButtonON.FillType = CustomControlsLib.MyButton.eFillType.Solid
        Me.MyButtonON.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.MyButtonON.FocalPoints.CenterPtX = 0.5!
        Me.MyButtonON.FocalPoints.CenterPtY = 0.5!
        Me.MyButtonON.FocalPoints.FocusPtX = 0.0!
        Me.MyButtonON.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker28.IsActive = False
        DesignerRectTracker28.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker28.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonON.FocusPtTracker = DesignerRectTracker28
        Me.MyButtonON.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButtonON.ForeColor = System.Drawing.Color.DarkGreen
        Me.MyButtonON.Image = Nothing
        Me.MyButtonON.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonON.ImageIndex = 0
        Me.MyButtonON.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonON.Location = New System.Drawing.Point(96, 99)
        Me.MyButtonON.Margin = New System.Windows.Forms.Padding(0)
        Me.MyButtonON.Name = "MyButtonON"
        Me.MyButtonON.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.MyButtonON.SideImage = Nothing
        Me.MyButtonON.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButtonON.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButtonON.Size = New System.Drawing.Size(40, 40)
        Me.MyButtonON.TabIndex = 0
        Me.MyButtonON.Text = "On"
        Me.MyButtonON.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonON.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.MyButtonON.TextMargin = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.MyButtonON.TextShadow = System.Drawing.Color.MintCream
        Me.MyButtonON.TextShadowShow = True
        '
        'MyButtonEllipse
        '
        Me.MyButtonEllipse.BackColor = System.Drawing.Color.Transparent
        Me.MyButtonEllipse.BorderColor = System.Drawing.Color.DarkRed
        DesignerRectTracker29.IsActive = False
        DesignerRectTracker29.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker29.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonEllipse.CenterPtTracker = DesignerRectTracker29
        cBlendItems26.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(92, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(225, Byte), Integer))}
        cBlendItems26.iPoint = New Single() {0.0!, 0.4587814!, 0.874552!, 1.0!}
        Me.MyButtonEllipse.ColorFillBlend = cBlendItems26
        Me.MyButtonEllipse.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonEllipse.Corners.All = CType(6, Short)
        Me.MyButtonEllipse.Corners.LowerLeft = CType(6, Short)
        Me.MyButtonEllipse.Corners.LowerRight = CType(6, Short)
        Me.MyButtonEllipse.Corners.UpperLeft = CType(6, Short)
        Me.MyButtonEllipse.Corners.UpperRight = CType(6, Short)
        Me.MyButtonEllipse.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.MyButtonEllipse.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.MyButtonEllipse.FocalPoints.CenterPtX = 0.3!
        Me.MyButtonEllipse.FocalPoints.CenterPtY = 0.2181818!
        Me.MyButtonEllipse.FocalPoints.FocusPtX = 0.0!
        Me.MyButtonEllipse.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker30.IsActive = False
        DesignerRectTracker30.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker30.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonEllipse.FocusPtTracker = DesignerRectTracker30
        Me.MyButtonEllipse.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButtonEllipse.ForeColor = System.Drawing.Color.White
        Me.MyButtonEllipse.Image = Nothing
        Me.MyButtonEllipse.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonEllipse.ImageIndex = 0
        Me.MyButtonEllipse.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonEllipse.Location = New System.Drawing.Point(70, 152)
        Me.MyButtonEllipse.Margin = New System.Windows.Forms.Padding(0)
        Me.MyButtonEllipse.Name = "MyButtonEllipse"
        Me.MyButtonEllipse.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.MyButtonEllipse.SideImage = Nothing
        Me.MyButtonEllipse.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButtonEllipse.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButtonEllipse.Size = New System.Drawing.Size(90, 55)
        Me.MyButtonEllipse.TabIndex = 0
        Me.MyButtonEllipse.Text = "Ellipse"
        Me.MyButtonEllipse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonEllipse.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.MyButtonEllipse.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButtonEllipse.TextShadowShow = True
        '
        'MyButtonRound2
        '
        Me.MyButtonRound2.BackColor = System.Drawing.Color.Transparent
        Me.MyButtonRound2.BorderColor = System.Drawing.Color.DarkBlue
        DesignerRectTracker31.IsActive = False
        DesignerRectTracker31.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker31.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonRound2.CenterPtTracker = DesignerRectTracker31
        cBlendItems27.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))}
        cBlendItems27.iPoint = New Single() {0.0!, 1.0!}
        Me.MyButtonRound2.ColorFillBlend = cBlendItems27
        Me.MyButtonRound2.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonRound2.Corners.All = CType(6, Short)
        Me.MyButtonRound2.Corners.LowerLeft = CType(6, Short)
        Me.MyButtonRound2.Corners.LowerRight = CType(6, Short)
        Me.MyButtonRound2.Corners.UpperLeft = CType(6, Short)
        Me.MyButtonRound2.Corners.UpperRight = CType(6, Short)
        Me.MyButtonRound2.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.MyButtonRound2.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.MyButtonRound2.FocalPoints.CenterPtX = 0.5!
        Me.MyButtonRound2.FocalPoints.CenterPtY = 0.5!
        Me.MyButtonRound2.FocalPoints.FocusPtX = 1.0!
        Me.MyButtonRound2.FocalPoints.FocusPtY = 0.3777778!
        DesignerRectTracker32.IsActive = False
        DesignerRectTracker32.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker32.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonRound2.FocusPtTracker = DesignerRectTracker32
        Me.MyButtonRound2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButtonRound2.ForeColor = System.Drawing.Color.White
        Me.MyButtonRound2.Image = CType(resources.GetObject("MyButtonRound2.Image"), System.Drawing.Image)
        Me.MyButtonRound2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonRound2.ImageIndex = 0
        Me.MyButtonRound2.Imagelist = Nothing
        Me.MyButtonRound2.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonRound2.Location = New System.Drawing.Point(133, 21)
        Me.MyButtonRound2.Margin = New System.Windows.Forms.Padding(0)
        Me.MyButtonRound2.Name = "MyButtonRound2"
        Me.MyButtonRound2.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.MyButtonRound2.SideImage = Nothing
        Me.MyButtonRound2.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButtonRound2.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButtonRound2.Size = New System.Drawing.Size(90, 90)
        Me.MyButtonRound2.TabIndex = 0
        Me.MyButtonRound2.Text = "Search"
        Me.MyButtonRound2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonRound2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.MyButtonRound2.TextMargin = New System.Windows.Forms.Padding(0)
        '
        'MyButtonRound
        '
        Me.MyButtonRound.BackColor = System.Drawing.Color.Transparent
        Me.MyButtonRound.BorderShow = False
        DesignerRectTracker33.IsActive = False
        DesignerRectTracker33.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker33.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonRound.CenterPtTracker = DesignerRectTracker33
        cBlendItems28.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))}
        cBlendItems28.iPoint = New Single() {0.0!, 1.0!}
        Me.MyButtonRound.ColorFillBlend = cBlendItems28
        Me.MyButtonRound.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButtonRound.Corners.All = CType(6, Short)
        Me.MyButtonRound.Corners.LowerLeft = CType(6, Short)
        Me.MyButtonRound.Corners.LowerRight = CType(6, Short)
        Me.MyButtonRound.Corners.UpperLeft = CType(6, Short)
        Me.MyButtonRound.Corners.UpperRight = CType(6, Short)
        Me.MyButtonRound.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.MyButtonRound.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.MyButtonRound.FocalPoints.CenterPtX = 0.5!
        Me.MyButtonRound.FocalPoints.CenterPtY = 0.5!
        Me.MyButtonRound.FocalPoints.FocusPtX = 0.0!
        Me.MyButtonRound.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker34.IsActive = False
        DesignerRectTracker34.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker34.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButtonRound.FocusPtTracker = DesignerRectTracker34
        Me.MyButtonRound.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButtonRound.ForeColor = System.Drawing.Color.GhostWhite
        Me.MyButtonRound.Image = Nothing
        Me.MyButtonRound.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonRound.ImageIndex = 0
        Me.MyButtonRound.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButtonRound.Location = New System.Drawing.Point(10, 21)
        Me.MyButtonRound.Margin = New System.Windows.Forms.Padding(0)
        Me.MyButtonRound.Name = "MyButtonRound"
        Me.MyButtonRound.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.MyButtonRound.SideImage = Nothing
        Me.MyButtonRound.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButtonRound.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButtonRound.Size = New System.Drawing.Size(90, 90)
        Me.MyButtonRound.TabIndex = 0
        Me.MyButtonRound.Text = "Round Custom Button"
        Me.MyButtonRound.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButtonRound.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.MyButtonRound.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButtonRound.TextShadowShow = True
        '
        'MyButton9
        '
        Me.MyButton9.BorderColor = System.Drawing.Color.Sienna
        DesignerRectTracker9.IsActive = False
        DesignerRectTracker9.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker9.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton9.CenterPtTracker = DesignerRectTracker9
        cBlendItems29.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))}
        cBlendItems29.iPoint = New Single() {0.0!, 0.1362007!, 0.2688172!, 0.3942652!, 0.5519713!, 0.6953405!, 1.0!}
        Me.MyButton9.ColorFillBlend = cBlendItems29
        Me.MyButton9.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButton9.Corners.All = CType(6, Short)
        Me.MyButton9.Corners.LowerLeft = CType(6, Short)
        Me.MyButton9.Corners.LowerRight = CType(6, Short)
        Me.MyButton9.Corners.UpperLeft = CType(6, Short)
        Me.MyButton9.Corners.UpperRight = CType(6, Short)
        Me.MyButton9.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButton9.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButton9.FocalPoints.CenterPtX = 0.5!
        Me.MyButton9.FocalPoints.CenterPtY = 0.5!
        Me.MyButton9.FocalPoints.FocusPtX = 0.0!
        Me.MyButton9.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker10.IsActive = False
        DesignerRectTracker10.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker10.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton9.FocusPtTracker = DesignerRectTracker10
        Me.MyButton9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButton9.ForeColor = System.Drawing.Color.Sienna
        Me.MyButton9.Image = Nothing
        Me.MyButton9.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton9.ImageIndex = 0
        Me.MyButton9.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButton9.Location = New System.Drawing.Point(15, 25)
        Me.MyButton9.Name = "MyButton9"
        Me.MyButton9.Shape = CustomControlsLib.MyButton.eShape.TriangleUp
        Me.MyButton9.SideImage = Nothing
        Me.MyButton9.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButton9.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButton9.Size = New System.Drawing.Size(89, 40)
        Me.MyButton9.TabIndex = 9
        Me.MyButton9.Text = "Triangle"
        Me.MyButton9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton9.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButton9.TextMargin = New System.Windows.Forms.Padding(0, 25, 0, 0)
        Me.MyButton9.TextShadow = System.Drawing.Color.PeachPuff
        '
        'MyButton8
        '
        DesignerRectTracker11.IsActive = False
        DesignerRectTracker11.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker11.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton8.CenterPtTracker = DesignerRectTracker11
        cBlendItems30.iColor = New System.Drawing.Color() {System.Drawing.Color.AliceBlue, System.Drawing.Color.RoyalBlue, System.Drawing.Color.Navy}
        cBlendItems30.iPoint = New Single() {0.0!, 0.5!, 1.0!}
        Me.MyButton8.ColorFillBlend = cBlendItems30
        Me.MyButton8.ColorFillSolid = System.Drawing.Color.SeaGreen
        Me.MyButton8.Corners.All = CType(-1, Short)
        Me.MyButton8.Corners.LowerLeft = CType(0, Short)
        Me.MyButton8.Corners.LowerRight = CType(20, Short)
        Me.MyButton8.Corners.UpperLeft = CType(0, Short)
        Me.MyButton8.Corners.UpperRight = CType(20, Short)
        Me.MyButton8.FillType = CustomControlsLib.MyButton.eFillType.Solid
        Me.MyButton8.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButton8.FocalPoints.CenterPtX = 0.5!
        Me.MyButton8.FocalPoints.CenterPtY = 0.5!
        Me.MyButton8.FocalPoints.FocusPtX = 0.0!
        Me.MyButton8.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker12.IsActive = False
        DesignerRectTracker12.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker12.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton8.FocusPtTracker = DesignerRectTracker12
        Me.MyButton8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButton8.ForeColor = System.Drawing.Color.White
        Me.MyButton8.Image = Nothing
        Me.MyButton8.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton8.ImageIndex = 0
        Me.MyButton8.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButton8.Location = New System.Drawing.Point(126, 25)
        Me.MyButton8.Name = "MyButton8"
        Me.MyButton8.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButton8.SideImage = Nothing
        Me.MyButton8.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButton8.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButton8.Size = New System.Drawing.Size(92, 40)
        Me.MyButton8.TabIndex = 8
        Me.MyButton8.Text = "Tabbed"
        Me.MyButton8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton8.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButton8.TextMargin = New System.Windows.Forms.Padding(0)
        '
        'MyButton7
        '
        DesignerRectTracker13.IsActive = False
        DesignerRectTracker13.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker13.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton7.CenterPtTracker = DesignerRectTracker13
        cBlendItems31.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))}
        cBlendItems31.iPoint = New Single() {0.0!, 1.0!}
        Me.MyButton7.ColorFillBlend = cBlendItems31
        Me.MyButton7.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButton7.Corners.All = CType(-1, Short)
        Me.MyButton7.Corners.LowerLeft = CType(20, Short)
        Me.MyButton7.Corners.LowerRight = CType(0, Short)
        Me.MyButton7.Corners.UpperLeft = CType(0, Short)
        Me.MyButton7.Corners.UpperRight = CType(20, Short)
        Me.MyButton7.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.MyButton7.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButton7.FocalPoints.CenterPtX = 0.0!
        Me.MyButton7.FocalPoints.CenterPtY = 0.0!
        Me.MyButton7.FocalPoints.FocusPtX = 0.1020408!
        Me.MyButton7.FocalPoints.FocusPtY = 0.05!
        DesignerRectTracker14.IsActive = False
        DesignerRectTracker14.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker14.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton7.FocusPtTracker = DesignerRectTracker14
        Me.MyButton7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButton7.ForeColor = System.Drawing.Color.LightYellow
        Me.MyButton7.Image = Nothing
        Me.MyButton7.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton7.ImageIndex = 0
        Me.MyButton7.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButton7.Location = New System.Drawing.Point(355, 25)
        Me.MyButton7.Name = "MyButton7"
        Me.MyButton7.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButton7.SideImage = Nothing
        Me.MyButton7.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButton7.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButton7.Size = New System.Drawing.Size(98, 40)
        Me.MyButton7.TabIndex = 7
        Me.MyButton7.Text = "Odd Corners"
        Me.MyButton7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton7.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButton7.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButton7.TextShadow = System.Drawing.Color.DarkRed
        Me.MyButton7.TextShadowShow = True
        '
        'MyButton6
        '
        Me.MyButton6.BorderColor = System.Drawing.Color.MidnightBlue
        DesignerRectTracker15.IsActive = False
        DesignerRectTracker15.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker15.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton6.CenterPtTracker = DesignerRectTracker15
        cBlendItems32.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))}
        cBlendItems32.iPoint = New Single() {0.0!, 0.1208791!, 0.4322344!, 0.5494506!, 1.0!}
        Me.MyButton6.ColorFillBlend = cBlendItems32
        Me.MyButton6.ColorFillSolid = System.Drawing.Color.SandyBrown
        Me.MyButton6.Corners.All = CType(-1, Short)
        Me.MyButton6.Corners.LowerLeft = CType(12, Short)
        Me.MyButton6.Corners.LowerRight = CType(12, Short)
        Me.MyButton6.Corners.UpperLeft = CType(0, Short)
        Me.MyButton6.Corners.UpperRight = CType(0, Short)
        Me.MyButton6.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButton6.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.MyButton6.FocalPoints.CenterPtX = 0.6206896!
        Me.MyButton6.FocalPoints.CenterPtY = 0.5384616!
        Me.MyButton6.FocalPoints.FocusPtX = 0.0!
        Me.MyButton6.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker16.IsActive = False
        DesignerRectTracker16.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker16.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton6.FocusPtTracker = DesignerRectTracker16
        Me.MyButton6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButton6.ForeColor = System.Drawing.Color.Navy
        Me.MyButton6.Image = Nothing
        Me.MyButton6.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton6.ImageIndex = 0
        Me.MyButton6.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButton6.Location = New System.Drawing.Point(530, 7)
        Me.MyButton6.Name = "MyButton6"
        Me.MyButton6.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButton6.SideImage = Nothing
        Me.MyButton6.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButton6.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButton6.Size = New System.Drawing.Size(29, 26)
        Me.MyButton6.TabIndex = 6
        Me.MyButton6.Text = "C"
        Me.MyButton6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton6.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButton6.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButton6.TextShadow = System.Drawing.Color.LightSteelBlue
        Me.MyButton6.TextShadowShow = True
        '
        'MyButton5
        '
        Me.MyButton5.BorderColor = System.Drawing.Color.MidnightBlue
        DesignerRectTracker17.IsActive = False
        DesignerRectTracker17.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker17.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton5.CenterPtTracker = DesignerRectTracker17
        cBlendItems33.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))}
        cBlendItems33.iPoint = New Single() {0.0!, 0.1208791!, 0.4322344!, 0.5494506!, 1.0!}
        Me.MyButton5.ColorFillBlend = cBlendItems33
        Me.MyButton5.ColorFillSolid = System.Drawing.Color.SandyBrown
        Me.MyButton5.Corners.All = CType(-1, Short)
        Me.MyButton5.Corners.LowerLeft = CType(12, Short)
        Me.MyButton5.Corners.LowerRight = CType(12, Short)
        Me.MyButton5.Corners.UpperLeft = CType(0, Short)
        Me.MyButton5.Corners.UpperRight = CType(0, Short)
        Me.MyButton5.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButton5.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.MyButton5.FocalPoints.CenterPtX = 0.5862069!
        Me.MyButton5.FocalPoints.CenterPtY = 0.6538461!
        Me.MyButton5.FocalPoints.FocusPtX = 0.0!
        Me.MyButton5.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker18.IsActive = False
        DesignerRectTracker18.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker18.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton5.FocusPtTracker = DesignerRectTracker18
        Me.MyButton5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButton5.ForeColor = System.Drawing.Color.Navy
        Me.MyButton5.Image = Nothing
        Me.MyButton5.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton5.ImageIndex = 0
        Me.MyButton5.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButton5.Location = New System.Drawing.Point(500, 7)
        Me.MyButton5.Name = "MyButton5"
        Me.MyButton5.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButton5.SideImage = Nothing
        Me.MyButton5.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButton5.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButton5.Size = New System.Drawing.Size(29, 26)
        Me.MyButton5.TabIndex = 6
        Me.MyButton5.Text = "B"
        Me.MyButton5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton5.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButton5.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButton5.TextShadow = System.Drawing.Color.LightSteelBlue
        Me.MyButton5.TextShadowShow = True
        '
        'MyButton4
        '
        Me.MyButton4.BorderColor = System.Drawing.Color.MidnightBlue
        DesignerRectTracker19.IsActive = False
        DesignerRectTracker19.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker19.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton4.CenterPtTracker = DesignerRectTracker19
        cBlendItems34.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))}
        cBlendItems34.iPoint = New Single() {0.0!, 0.1208791!, 0.4322344!, 0.5494506!, 1.0!}
        Me.MyButton4.ColorFillBlend = cBlendItems34
        Me.MyButton4.ColorFillSolid = System.Drawing.Color.SandyBrown
        Me.MyButton4.Corners.All = CType(-1, Short)
        Me.MyButton4.Corners.LowerLeft = CType(12, Short)
        Me.MyButton4.Corners.LowerRight = CType(12, Short)
        Me.MyButton4.Corners.UpperLeft = CType(0, Short)
        Me.MyButton4.Corners.UpperRight = CType(0, Short)
        Me.MyButton4.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButton4.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.MyButton4.FocalPoints.CenterPtX = 0.4827586!
        Me.MyButton4.FocalPoints.CenterPtY = 0.5384616!
        Me.MyButton4.FocalPoints.FocusPtX = 0.0!
        Me.MyButton4.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker20.IsActive = False
        DesignerRectTracker20.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker20.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton4.FocusPtTracker = DesignerRectTracker20
        Me.MyButton4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButton4.ForeColor = System.Drawing.Color.Navy
        Me.MyButton4.Image = Nothing
        Me.MyButton4.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton4.ImageIndex = 0
        Me.MyButton4.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButton4.Location = New System.Drawing.Point(470, 7)
        Me.MyButton4.Name = "MyButton4"
        Me.MyButton4.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButton4.SideImage = Nothing
        Me.MyButton4.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButton4.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButton4.Size = New System.Drawing.Size(29, 26)
        Me.MyButton4.TabIndex = 6
        Me.MyButton4.Text = "A"
        Me.MyButton4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton4.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButton4.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButton4.TextShadow = System.Drawing.Color.LightSteelBlue
        Me.MyButton4.TextShadowShow = True
        '
        'MyButton2
        '
        Me.MyButton2.BorderColor = System.Drawing.Color.SaddleBrown
        DesignerRectTracker21.IsActive = False
        DesignerRectTracker21.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker21.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton2.CenterPtTracker = DesignerRectTracker21
        cBlendItems35.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(96, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(96, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(184, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(11, Byte), Integer))}
        cBlendItems35.iPoint = New Single() {0.0!, 0.1586716!, 0.4944649!, 0.6715867!, 1.0!}
        Me.MyButton2.ColorFillBlend = cBlendItems35
        Me.MyButton2.ColorFillSolid = System.Drawing.Color.SandyBrown
        Me.MyButton2.Corners.All = CType(20, Short)
        Me.MyButton2.Corners.LowerLeft = CType(20, Short)
        Me.MyButton2.Corners.LowerRight = CType(20, Short)
        Me.MyButton2.Corners.UpperLeft = CType(20, Short)
        Me.MyButton2.Corners.UpperRight = CType(20, Short)
        Me.MyButton2.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButton2.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.MyButton2.FocalPoints.CenterPtX = 0.4823529!
        Me.MyButton2.FocalPoints.CenterPtY = 0.6!
        Me.MyButton2.FocalPoints.FocusPtX = 0.0!
        Me.MyButton2.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker22.IsActive = False
        DesignerRectTracker22.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker22.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton2.FocusPtTracker = DesignerRectTracker22
        Me.MyButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButton2.ForeColor = System.Drawing.Color.Navy
        Me.MyButton2.Image = Nothing
        Me.MyButton2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton2.ImageIndex = 0
        Me.MyButton2.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButton2.Location = New System.Drawing.Point(241, 25)
        Me.MyButton2.Name = "MyButton2"
        Me.MyButton2.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButton2.SideImage = Nothing
        Me.MyButton2.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButton2.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButton2.Size = New System.Drawing.Size(85, 40)
        Me.MyButton2.TabIndex = 6
        Me.MyButton2.Text = "Rounded"
        Me.MyButton2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButton2.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButton2.TextShadow = System.Drawing.Color.LightSteelBlue
        Me.MyButton2.TextShadowShow = True
        '
        'MyButton3
        '
        Me.MyButton3.BorderColor = System.Drawing.Color.SaddleBrown
        DesignerRectTracker23.IsActive = False
        DesignerRectTracker23.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker23.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton3.CenterPtTracker = DesignerRectTracker23
        cBlendItems36.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(19, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(170, Byte), Integer))}
        cBlendItems36.iPoint = New Single() {0.0!, 1.0!}
        Me.MyButton3.ColorFillBlend = cBlendItems36
        Me.MyButton3.ColorFillSolid = System.Drawing.Color.OrangeRed
        Me.MyButton3.Corners.All = CType(0, Short)
        Me.MyButton3.Corners.LowerLeft = CType(0, Short)
        Me.MyButton3.Corners.LowerRight = CType(0, Short)
        Me.MyButton3.Corners.UpperLeft = CType(0, Short)
        Me.MyButton3.Corners.UpperRight = CType(0, Short)
        Me.MyButton3.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.MyButton3.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.MyButton3.FocalPoints.CenterPtX = 0.5!
        Me.MyButton3.FocalPoints.CenterPtY = 0.5!
        Me.MyButton3.FocalPoints.FocusPtX = 0.7078652!
        Me.MyButton3.FocalPoints.FocusPtY = 0.5142857!
        DesignerRectTracker24.IsActive = False
        DesignerRectTracker24.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker24.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton3.FocusPtTracker = DesignerRectTracker24
        Me.MyButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButton3.ForeColor = System.Drawing.Color.Navy
        Me.MyButton3.Image = Nothing
        Me.MyButton3.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton3.ImageIndex = 0
        Me.MyButton3.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButton3.Location = New System.Drawing.Point(470, 39)
        Me.MyButton3.Name = "MyButton3"
        Me.MyButton3.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButton3.SideImage = Nothing
        Me.MyButton3.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButton3.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButton3.Size = New System.Drawing.Size(89, 35)
        Me.MyButton3.TabIndex = 6
        Me.MyButton3.Text = "Squared"
        Me.MyButton3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton3.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButton3.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButton3.TextShadow = System.Drawing.Color.LightSteelBlue
        Me.MyButton3.TextShadowShow = True
        '
        'MyButton1
        '
        Me.MyButton1.BorderColor = System.Drawing.Color.MediumSlateBlue
        DesignerRectTracker7.IsActive = False
        DesignerRectTracker7.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker7.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton1.CenterPtTracker = DesignerRectTracker7
        cBlendItems37.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(239, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(234, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(225, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        cBlendItems37.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4377224!, 1.0!}
        Me.MyButton1.ColorFillBlend = cBlendItems37
        Me.MyButton1.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.MyButton1.Corners.All = CType(15, Short)
        Me.MyButton1.Corners.LowerLeft = CType(15, Short)
        Me.MyButton1.Corners.LowerRight = CType(15, Short)
        Me.MyButton1.Corners.UpperLeft = CType(15, Short)
        Me.MyButton1.Corners.UpperRight = CType(15, Short)
        Me.MyButton1.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.MyButton1.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.MyButton1.FocalPoints.CenterPtX = 0.7410714!
        Me.MyButton1.FocalPoints.CenterPtY = 1.0!
        Me.MyButton1.FocalPoints.FocusPtX = 1.0!
        Me.MyButton1.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker8.IsActive = False
        DesignerRectTracker8.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker8.TrackerRectangle"), System.Drawing.RectangleF)
        Me.MyButton1.FocusPtTracker = DesignerRectTracker8
        Me.MyButton1.Font = New System.Drawing.Font("Comic Sans MS", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyButton1.ForeColor = System.Drawing.Color.Gold
        Me.MyButton1.Image = Nothing
        Me.MyButton1.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton1.ImageIndex = 0
        Me.MyButton1.ImageSize = New System.Drawing.Size(16, 16)
        Me.MyButton1.Location = New System.Drawing.Point(16, 86)
        Me.MyButton1.Name = "MyButton1"
        Me.MyButton1.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.MyButton1.SideImage = Nothing
        Me.MyButton1.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyButton1.SideImageSize = New System.Drawing.Size(48, 48)
        Me.MyButton1.Size = New System.Drawing.Size(112, 33)
        Me.MyButton1.TabIndex = 6
        Me.MyButton1.Text = "Open"
        Me.MyButton1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MyButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.MyButton1.TextMargin = New System.Windows.Forms.Padding(0)
        Me.MyButton1.TextShadow = System.Drawing.Color.Black
        Me.MyButton1.TextShadowShow = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(899, 728)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Form1"
        Me.Text = "MyButton Examples"
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.panMoveLabel.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
