Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim CustomBlendItems1 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker1 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker2 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems2 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker3 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker4 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems3 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker5 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker6 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems4 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker7 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker8 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems5 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker9 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker10 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems6 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker11 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker12 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems7 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker13 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker14 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems8 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker15 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker16 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems9 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker17 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker18 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems10 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker19 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker20 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems11 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker21 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker22 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems12 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker23 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker24 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems13 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker25 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker26 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems14 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker27 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker28 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems15 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker29 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker30 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems16 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker31 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker32 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems17 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker33 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker34 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems18 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker35 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker36 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems19 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker37 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker38 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems20 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker39 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker40 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems21 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker41 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker42 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems22 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker43 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker44 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems23 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker45 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker46 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems24 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker47 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker48 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems25 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker49 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker50 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems26 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker51 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker52 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems27 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker53 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker54 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems28 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker55 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker56 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems29 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker57 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker58 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems30 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker59 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker60 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems31 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker61 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker62 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems32 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker63 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker64 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems33 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker65 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker66 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems34 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker67 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker68 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems35 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker69 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker70 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems36 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker71 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker72 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim CustomBlendItems37 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
        Dim DesignerRectTracker73 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Dim DesignerRectTracker74 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
        Me.Button1 = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.CButtonOverPanel2 = New CustomControlsLib.MyButton
        Me.CButtonOverPanel3 = New CustomControlsLib.MyButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.CButtonOverPanel1 = New CustomControlsLib.MyButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CButton1 = New CustomControlsLib.MyButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CButton9 = New CustomControlsLib.MyButton
        Me.CButton8 = New CustomControlsLib.MyButton
        Me.CButton7 = New CustomControlsLib.MyButton
        Me.CButton6 = New CustomControlsLib.MyButton
        Me.CButton5 = New CustomControlsLib.MyButton
        Me.CButton4 = New CustomControlsLib.MyButton
        Me.CButton2 = New CustomControlsLib.MyButton
        Me.CButton3 = New CustomControlsLib.MyButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CButtonCustom = New CustomControlsLib.MyButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CButtonON = New CustomControlsLib.MyButton
        Me.CButtonEllipse = New CustomControlsLib.MyButton
        Me.CButtonRound2 = New CustomControlsLib.MyButton
        Me.CButtonRound = New CustomControlsLib.MyButton
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.chkPanelBack = New System.Windows.Forms.CheckBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.CButtonBubble = New CustomControlsLib.MyButton
        Me.chkEnabledExamples = New System.Windows.Forms.CheckBox
        Me.CButtonGDExit = New CustomControlsLib.MyButton
        Me.CButtonJack = New CustomControlsLib.MyButton
        Me.CButtonBob = New CustomControlsLib.MyButton
        Me.CButtonDuhMan = New CustomControlsLib.MyButton
        Me.CButtonHHG = New CustomControlsLib.MyButton
        Me.CButtonBB = New CustomControlsLib.MyButton
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.panMoveLabel = New System.Windows.Forms.Panel
        Me.lblMove = New System.Windows.Forms.Label
        Me.CButtonMoveCenter = New CustomControlsLib.MyButton
        Me.CButtonMoveDn = New CustomControlsLib.MyButton
        Me.CButtonMoveUp = New CustomControlsLib.MyButton
        Me.CButtonMoveRight = New CustomControlsLib.MyButton
        Me.CButtonMoveLeft = New CustomControlsLib.MyButton
        Me.CButton10 = New CustomControlsLib.MyButton
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.CButton11 = New CustomControlsLib.MyButton
        Me.CButton12 = New CustomControlsLib.MyButton
        Me.CButton13 = New CustomControlsLib.MyButton
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.CButton14 = New CustomControlsLib.MyButton
        Me.CButton15 = New CustomControlsLib.MyButton
        Me.CButton17 = New CustomControlsLib.MyButton
        Me.CButton16 = New CustomControlsLib.MyButton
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
        Me.Panel2.Controls.Add(Me.CButtonOverPanel2)
        Me.Panel2.Controls.Add(Me.CButtonOverPanel3)
        Me.Panel2.Controls.Add(Me.CButtonOverPanel1)
        Me.Panel2.Location = New System.Drawing.Point(22, 19)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(294, 187)
        Me.Panel2.TabIndex = 3
        '
        'CButtonOverPanel2
        '
        Me.CButtonOverPanel2.BackColor = System.Drawing.Color.Transparent
        Me.CButtonOverPanel2.BorderColor = System.Drawing.Color.LightSteelBlue
        DesignerRectTracker1.IsActive = False
        DesignerRectTracker1.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker1.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonOverPanel2.CenterPtTracker = DesignerRectTracker1
        CustomBlendItems1.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(65, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(225, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(139, Byte), Integer))}
        CustomBlendItems1.iPoint = New Single() {0.0!, 0.501845!, 1.0!}
        Me.CButtonOverPanel2.ColorFillBlend = CustomBlendItems1
        Me.CButtonOverPanel2.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonOverPanel2.Corners.All = CType(6, Short)
        Me.CButtonOverPanel2.Corners.LowerLeft = CType(6, Short)
        Me.CButtonOverPanel2.Corners.LowerRight = CType(6, Short)
        Me.CButtonOverPanel2.Corners.UpperLeft = CType(6, Short)
        Me.CButtonOverPanel2.Corners.UpperRight = CType(6, Short)
        Me.CButtonOverPanel2.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButtonOverPanel2.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButtonOverPanel2.FocalPoints.CenterPtX = 0.5!
        Me.CButtonOverPanel2.FocalPoints.CenterPtY = 0.5!
        Me.CButtonOverPanel2.FocalPoints.FocusPtX = 0.0!
        Me.CButtonOverPanel2.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker2.IsActive = False
        DesignerRectTracker2.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker2.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonOverPanel2.FocusPtTracker = DesignerRectTracker2
        Me.CButtonOverPanel2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonOverPanel2.Image = Nothing
        Me.CButtonOverPanel2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonOverPanel2.ImageIndex = 0
        Me.CButtonOverPanel2.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonOverPanel2.Location = New System.Drawing.Point(211, 8)
        Me.CButtonOverPanel2.Name = "CButtonOverPanel2"
        Me.CButtonOverPanel2.Padding = New System.Windows.Forms.Padding(0, 40, 0, 0)
        Me.CButtonOverPanel2.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButtonOverPanel2.SideImage = CType(resources.GetObject("CButtonOverPanel2.SideImage"), System.Drawing.Image)
        Me.CButtonOverPanel2.SideImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CButtonOverPanel2.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButtonOverPanel2.Size = New System.Drawing.Size(67, 91)
        Me.CButtonOverPanel2.TabIndex = 2
        Me.CButtonOverPanel2.Text = "CButton Side Image"
        Me.CButtonOverPanel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonOverPanel2.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButtonOverPanel2.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButtonOverPanel2.TextShadow = System.Drawing.Color.LightGray
        Me.CButtonOverPanel2.TextShadowShow = True
        '
        'CButtonOverPanel3
        '
        Me.CButtonOverPanel3.BackColor = System.Drawing.Color.Transparent
        Me.CButtonOverPanel3.BorderColor = System.Drawing.Color.BlueViolet
        DesignerRectTracker3.IsActive = False
        DesignerRectTracker3.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker3.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonOverPanel3.CenterPtTracker = DesignerRectTracker3
        CustomBlendItems2.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(65, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(225, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(139, Byte), Integer))}
        CustomBlendItems2.iPoint = New Single() {0.0!, 0.4833948!, 1.0!}
        Me.CButtonOverPanel3.ColorFillBlend = CustomBlendItems2
        Me.CButtonOverPanel3.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonOverPanel3.Corners.All = CType(6, Short)
        Me.CButtonOverPanel3.Corners.LowerLeft = CType(6, Short)
        Me.CButtonOverPanel3.Corners.LowerRight = CType(6, Short)
        Me.CButtonOverPanel3.Corners.UpperLeft = CType(6, Short)
        Me.CButtonOverPanel3.Corners.UpperRight = CType(6, Short)
        Me.CButtonOverPanel3.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButtonOverPanel3.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButtonOverPanel3.FocalPoints.CenterPtX = 0.5!
        Me.CButtonOverPanel3.FocalPoints.CenterPtY = 0.5!
        Me.CButtonOverPanel3.FocalPoints.FocusPtX = 0.0!
        Me.CButtonOverPanel3.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker4.IsActive = False
        DesignerRectTracker4.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker4.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonOverPanel3.FocusPtTracker = DesignerRectTracker4
        Me.CButtonOverPanel3.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonOverPanel3.ForeColor = System.Drawing.Color.Lavender
        Me.CButtonOverPanel3.Image = CType(resources.GetObject("CButtonOverPanel3.Image"), System.Drawing.Image)
        Me.CButtonOverPanel3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CButtonOverPanel3.ImageIndex = 0
        Me.CButtonOverPanel3.Imagelist = Me.ImageList1
        Me.CButtonOverPanel3.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonOverPanel3.Location = New System.Drawing.Point(33, 133)
        Me.CButtonOverPanel3.Name = "CButtonOverPanel3"
        Me.CButtonOverPanel3.Padding = New System.Windows.Forms.Padding(42, 6, 10, 6)
        Me.CButtonOverPanel3.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButtonOverPanel3.SideImage = CType(resources.GetObject("CButtonOverPanel3.SideImage"), System.Drawing.Image)
        Me.CButtonOverPanel3.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonOverPanel3.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButtonOverPanel3.Size = New System.Drawing.Size(206, 51)
        Me.CButtonOverPanel3.TabIndex = 2
        Me.CButtonOverPanel3.Text = "CButton both Images"
        Me.CButtonOverPanel3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CButtonOverPanel3.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButtonOverPanel3.TextMargin = New System.Windows.Forms.Padding(2)
        Me.CButtonOverPanel3.TextShadow = System.Drawing.Color.LightGray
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
        'CButtonOverPanel1
        '
        Me.CButtonOverPanel1.BackColor = System.Drawing.Color.Transparent
        Me.CButtonOverPanel1.BorderColor = System.Drawing.Color.White
        DesignerRectTracker5.IsActive = False
        DesignerRectTracker5.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker5.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonOverPanel1.CenterPtTracker = DesignerRectTracker5
        CustomBlendItems3.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(65, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(225, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))}
        CustomBlendItems3.iPoint = New Single() {0.0!, 0.5092251!, 1.0!}
        Me.CButtonOverPanel1.ColorFillBlend = CustomBlendItems3
        Me.CButtonOverPanel1.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonOverPanel1.Corners.All = CType(6, Short)
        Me.CButtonOverPanel1.Corners.LowerLeft = CType(6, Short)
        Me.CButtonOverPanel1.Corners.LowerRight = CType(6, Short)
        Me.CButtonOverPanel1.Corners.UpperLeft = CType(6, Short)
        Me.CButtonOverPanel1.Corners.UpperRight = CType(6, Short)
        Me.CButtonOverPanel1.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButtonOverPanel1.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButtonOverPanel1.FocalPoints.CenterPtX = 0.5!
        Me.CButtonOverPanel1.FocalPoints.CenterPtY = 0.5!
        Me.CButtonOverPanel1.FocalPoints.FocusPtX = 0.0!
        Me.CButtonOverPanel1.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker6.IsActive = False
        DesignerRectTracker6.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker6.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonOverPanel1.FocusPtTracker = DesignerRectTracker6
        Me.CButtonOverPanel1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonOverPanel1.ForeColor = System.Drawing.Color.White
        Me.CButtonOverPanel1.Image = CType(resources.GetObject("CButtonOverPanel1.Image"), System.Drawing.Image)
        Me.CButtonOverPanel1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CButtonOverPanel1.ImageIndex = 0
        Me.CButtonOverPanel1.Imagelist = Me.ImageList1
        Me.CButtonOverPanel1.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonOverPanel1.Location = New System.Drawing.Point(21, 18)
        Me.CButtonOverPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.CButtonOverPanel1.Name = "CButtonOverPanel1"
        Me.CButtonOverPanel1.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButtonOverPanel1.SideImage = Nothing
        Me.CButtonOverPanel1.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonOverPanel1.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButtonOverPanel1.Size = New System.Drawing.Size(136, 51)
        Me.CButtonOverPanel1.TabIndex = 0
        Me.CButtonOverPanel1.Text = "CButton w/ image"
        Me.CButtonOverPanel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonOverPanel1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CButtonOverPanel1.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButtonOverPanel1.TextShadowShow = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 73)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Simple: Drop a CButton on the Form and use just like a normal button"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CButton1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(149, 132)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Custom Button"
        '
        'CButton1
        '
        Me.CButton1.BorderColor = System.Drawing.Color.MediumSlateBlue
        DesignerRectTracker7.IsActive = False
        DesignerRectTracker7.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker7.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton1.CenterPtTracker = DesignerRectTracker7
        CustomBlendItems4.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(239, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(234, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(225, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        CustomBlendItems4.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4377224!, 1.0!}
        Me.CButton1.ColorFillBlend = CustomBlendItems4
        Me.CButton1.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButton1.Corners.All = CType(15, Short)
        Me.CButton1.Corners.LowerLeft = CType(15, Short)
        Me.CButton1.Corners.LowerRight = CType(15, Short)
        Me.CButton1.Corners.UpperLeft = CType(15, Short)
        Me.CButton1.Corners.UpperRight = CType(15, Short)
        Me.CButton1.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButton1.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButton1.FocalPoints.CenterPtX = 0.7410714!
        Me.CButton1.FocalPoints.CenterPtY = 1.0!
        Me.CButton1.FocalPoints.FocusPtX = 1.0!
        Me.CButton1.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker8.IsActive = False
        DesignerRectTracker8.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker8.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton1.FocusPtTracker = DesignerRectTracker8
        Me.CButton1.Font = New System.Drawing.Font("Comic Sans MS", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton1.ForeColor = System.Drawing.Color.Gold
        Me.CButton1.Image = Nothing
        Me.CButton1.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton1.ImageIndex = 0
        Me.CButton1.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButton1.Location = New System.Drawing.Point(16, 86)
        Me.CButton1.Name = "CButton1"
        Me.CButton1.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButton1.SideImage = Nothing
        Me.CButton1.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButton1.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButton1.Size = New System.Drawing.Size(112, 33)
        Me.CButton1.TabIndex = 6
        Me.CButton1.Text = "Open"
        Me.CButton1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButton1.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButton1.TextShadow = System.Drawing.Color.Black
        Me.CButton1.TextShadowShow = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CButton9)
        Me.GroupBox2.Controls.Add(Me.CButton8)
        Me.GroupBox2.Controls.Add(Me.CButton7)
        Me.GroupBox2.Controls.Add(Me.CButton6)
        Me.GroupBox2.Controls.Add(Me.CButton5)
        Me.GroupBox2.Controls.Add(Me.CButton4)
        Me.GroupBox2.Controls.Add(Me.CButton2)
        Me.GroupBox2.Controls.Add(Me.CButton3)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 148)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(582, 83)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Customized Custom Button"
        '
        'CButton9
        '
        Me.CButton9.BorderColor = System.Drawing.Color.Sienna
        DesignerRectTracker9.IsActive = False
        DesignerRectTracker9.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker9.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton9.CenterPtTracker = DesignerRectTracker9
        CustomBlendItems5.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))}
        CustomBlendItems5.iPoint = New Single() {0.0!, 0.1362007!, 0.2688172!, 0.3942652!, 0.5519713!, 0.6953405!, 1.0!}
        Me.CButton9.ColorFillBlend = CustomBlendItems5
        Me.CButton9.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButton9.Corners.All = CType(6, Short)
        Me.CButton9.Corners.LowerLeft = CType(6, Short)
        Me.CButton9.Corners.LowerRight = CType(6, Short)
        Me.CButton9.Corners.UpperLeft = CType(6, Short)
        Me.CButton9.Corners.UpperRight = CType(6, Short)
        Me.CButton9.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButton9.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButton9.FocalPoints.CenterPtX = 0.5!
        Me.CButton9.FocalPoints.CenterPtY = 0.5!
        Me.CButton9.FocalPoints.FocusPtX = 0.0!
        Me.CButton9.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker10.IsActive = False
        DesignerRectTracker10.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker10.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton9.FocusPtTracker = DesignerRectTracker10
        Me.CButton9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton9.ForeColor = System.Drawing.Color.Sienna
        Me.CButton9.Image = Nothing
        Me.CButton9.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton9.ImageIndex = 0
        Me.CButton9.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButton9.Location = New System.Drawing.Point(15, 25)
        Me.CButton9.Name = "CButton9"
        Me.CButton9.Shape = CustomControlsLib.MyButton.eShape.TriangleUp
        Me.CButton9.SideImage = Nothing
        Me.CButton9.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButton9.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButton9.Size = New System.Drawing.Size(89, 40)
        Me.CButton9.TabIndex = 9
        Me.CButton9.Text = "Triangle"
        Me.CButton9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton9.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButton9.TextMargin = New System.Windows.Forms.Padding(0, 25, 0, 0)
        Me.CButton9.TextShadow = System.Drawing.Color.PeachPuff
        '
        'CButton8
        '
        DesignerRectTracker11.IsActive = False
        DesignerRectTracker11.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker11.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton8.CenterPtTracker = DesignerRectTracker11
        CustomBlendItems6.iColor = New System.Drawing.Color() {System.Drawing.Color.AliceBlue, System.Drawing.Color.RoyalBlue, System.Drawing.Color.Navy}
        CustomBlendItems6.iPoint = New Single() {0.0!, 0.5!, 1.0!}
        Me.CButton8.ColorFillBlend = CustomBlendItems6
        Me.CButton8.ColorFillSolid = System.Drawing.Color.SeaGreen
        Me.CButton8.Corners.All = CType(-1, Short)
        Me.CButton8.Corners.LowerLeft = CType(0, Short)
        Me.CButton8.Corners.LowerRight = CType(20, Short)
        Me.CButton8.Corners.UpperLeft = CType(0, Short)
        Me.CButton8.Corners.UpperRight = CType(20, Short)
        Me.CButton8.FillType = CustomControlsLib.MyButton.eFillType.Solid
        Me.CButton8.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButton8.FocalPoints.CenterPtX = 0.5!
        Me.CButton8.FocalPoints.CenterPtY = 0.5!
        Me.CButton8.FocalPoints.FocusPtX = 0.0!
        Me.CButton8.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker12.IsActive = False
        DesignerRectTracker12.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker12.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton8.FocusPtTracker = DesignerRectTracker12
        Me.CButton8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton8.ForeColor = System.Drawing.Color.White
        Me.CButton8.Image = Nothing
        Me.CButton8.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton8.ImageIndex = 0
        Me.CButton8.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButton8.Location = New System.Drawing.Point(126, 25)
        Me.CButton8.Name = "CButton8"
        Me.CButton8.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButton8.SideImage = Nothing
        Me.CButton8.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButton8.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButton8.Size = New System.Drawing.Size(92, 40)
        Me.CButton8.TabIndex = 8
        Me.CButton8.Text = "Tabbed"
        Me.CButton8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton8.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButton8.TextMargin = New System.Windows.Forms.Padding(0)
        '
        'CButton7
        '
        DesignerRectTracker13.IsActive = False
        DesignerRectTracker13.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker13.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton7.CenterPtTracker = DesignerRectTracker13
        CustomBlendItems7.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))}
        CustomBlendItems7.iPoint = New Single() {0.0!, 1.0!}
        Me.CButton7.ColorFillBlend = CustomBlendItems7
        Me.CButton7.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButton7.Corners.All = CType(-1, Short)
        Me.CButton7.Corners.LowerLeft = CType(20, Short)
        Me.CButton7.Corners.LowerRight = CType(0, Short)
        Me.CButton7.Corners.UpperLeft = CType(0, Short)
        Me.CButton7.Corners.UpperRight = CType(20, Short)
        Me.CButton7.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.CButton7.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButton7.FocalPoints.CenterPtX = 0.0!
        Me.CButton7.FocalPoints.CenterPtY = 0.0!
        Me.CButton7.FocalPoints.FocusPtX = 0.1020408!
        Me.CButton7.FocalPoints.FocusPtY = 0.05!
        DesignerRectTracker14.IsActive = False
        DesignerRectTracker14.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker14.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton7.FocusPtTracker = DesignerRectTracker14
        Me.CButton7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton7.ForeColor = System.Drawing.Color.LightYellow
        Me.CButton7.Image = Nothing
        Me.CButton7.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton7.ImageIndex = 0
        Me.CButton7.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButton7.Location = New System.Drawing.Point(355, 25)
        Me.CButton7.Name = "CButton7"
        Me.CButton7.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButton7.SideImage = Nothing
        Me.CButton7.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButton7.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButton7.Size = New System.Drawing.Size(98, 40)
        Me.CButton7.TabIndex = 7
        Me.CButton7.Text = "Odd Corners"
        Me.CButton7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton7.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButton7.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButton7.TextShadow = System.Drawing.Color.DarkRed
        Me.CButton7.TextShadowShow = True
        '
        'CButton6
        '
        Me.CButton6.BorderColor = System.Drawing.Color.MidnightBlue
        DesignerRectTracker15.IsActive = False
        DesignerRectTracker15.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker15.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton6.CenterPtTracker = DesignerRectTracker15
        CustomBlendItems8.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))}
        CustomBlendItems8.iPoint = New Single() {0.0!, 0.1208791!, 0.4322344!, 0.5494506!, 1.0!}
        Me.CButton6.ColorFillBlend = CustomBlendItems8
        Me.CButton6.ColorFillSolid = System.Drawing.Color.SandyBrown
        Me.CButton6.Corners.All = CType(-1, Short)
        Me.CButton6.Corners.LowerLeft = CType(12, Short)
        Me.CButton6.Corners.LowerRight = CType(12, Short)
        Me.CButton6.Corners.UpperLeft = CType(0, Short)
        Me.CButton6.Corners.UpperRight = CType(0, Short)
        Me.CButton6.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButton6.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.CButton6.FocalPoints.CenterPtX = 0.6206896!
        Me.CButton6.FocalPoints.CenterPtY = 0.5384616!
        Me.CButton6.FocalPoints.FocusPtX = 0.0!
        Me.CButton6.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker16.IsActive = False
        DesignerRectTracker16.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker16.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton6.FocusPtTracker = DesignerRectTracker16
        Me.CButton6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton6.ForeColor = System.Drawing.Color.Navy
        Me.CButton6.Image = Nothing
        Me.CButton6.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton6.ImageIndex = 0
        Me.CButton6.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButton6.Location = New System.Drawing.Point(530, 7)
        Me.CButton6.Name = "CButton6"
        Me.CButton6.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButton6.SideImage = Nothing
        Me.CButton6.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButton6.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButton6.Size = New System.Drawing.Size(29, 26)
        Me.CButton6.TabIndex = 6
        Me.CButton6.Text = "C"
        Me.CButton6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton6.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButton6.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButton6.TextShadow = System.Drawing.Color.LightSteelBlue
        Me.CButton6.TextShadowShow = True
        '
        'CButton5
        '
        Me.CButton5.BorderColor = System.Drawing.Color.MidnightBlue
        DesignerRectTracker17.IsActive = False
        DesignerRectTracker17.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker17.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton5.CenterPtTracker = DesignerRectTracker17
        CustomBlendItems9.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))}
        CustomBlendItems9.iPoint = New Single() {0.0!, 0.1208791!, 0.4322344!, 0.5494506!, 1.0!}
        Me.CButton5.ColorFillBlend = CustomBlendItems9
        Me.CButton5.ColorFillSolid = System.Drawing.Color.SandyBrown
        Me.CButton5.Corners.All = CType(-1, Short)
        Me.CButton5.Corners.LowerLeft = CType(12, Short)
        Me.CButton5.Corners.LowerRight = CType(12, Short)
        Me.CButton5.Corners.UpperLeft = CType(0, Short)
        Me.CButton5.Corners.UpperRight = CType(0, Short)
        Me.CButton5.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButton5.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.CButton5.FocalPoints.CenterPtX = 0.5862069!
        Me.CButton5.FocalPoints.CenterPtY = 0.6538461!
        Me.CButton5.FocalPoints.FocusPtX = 0.0!
        Me.CButton5.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker18.IsActive = False
        DesignerRectTracker18.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker18.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton5.FocusPtTracker = DesignerRectTracker18
        Me.CButton5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton5.ForeColor = System.Drawing.Color.Navy
        Me.CButton5.Image = Nothing
        Me.CButton5.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton5.ImageIndex = 0
        Me.CButton5.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButton5.Location = New System.Drawing.Point(500, 7)
        Me.CButton5.Name = "CButton5"
        Me.CButton5.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButton5.SideImage = Nothing
        Me.CButton5.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButton5.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButton5.Size = New System.Drawing.Size(29, 26)
        Me.CButton5.TabIndex = 6
        Me.CButton5.Text = "B"
        Me.CButton5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton5.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButton5.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButton5.TextShadow = System.Drawing.Color.LightSteelBlue
        Me.CButton5.TextShadowShow = True
        '
        'CButton4
        '
        Me.CButton4.BorderColor = System.Drawing.Color.MidnightBlue
        DesignerRectTracker19.IsActive = False
        DesignerRectTracker19.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker19.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton4.CenterPtTracker = DesignerRectTracker19
        CustomBlendItems10.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))}
        CustomBlendItems10.iPoint = New Single() {0.0!, 0.1208791!, 0.4322344!, 0.5494506!, 1.0!}
        Me.CButton4.ColorFillBlend = CustomBlendItems10
        Me.CButton4.ColorFillSolid = System.Drawing.Color.SandyBrown
        Me.CButton4.Corners.All = CType(-1, Short)
        Me.CButton4.Corners.LowerLeft = CType(12, Short)
        Me.CButton4.Corners.LowerRight = CType(12, Short)
        Me.CButton4.Corners.UpperLeft = CType(0, Short)
        Me.CButton4.Corners.UpperRight = CType(0, Short)
        Me.CButton4.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButton4.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.CButton4.FocalPoints.CenterPtX = 0.4827586!
        Me.CButton4.FocalPoints.CenterPtY = 0.5384616!
        Me.CButton4.FocalPoints.FocusPtX = 0.0!
        Me.CButton4.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker20.IsActive = False
        DesignerRectTracker20.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker20.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton4.FocusPtTracker = DesignerRectTracker20
        Me.CButton4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton4.ForeColor = System.Drawing.Color.Navy
        Me.CButton4.Image = Nothing
        Me.CButton4.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton4.ImageIndex = 0
        Me.CButton4.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButton4.Location = New System.Drawing.Point(470, 7)
        Me.CButton4.Name = "CButton4"
        Me.CButton4.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButton4.SideImage = Nothing
        Me.CButton4.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButton4.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButton4.Size = New System.Drawing.Size(29, 26)
        Me.CButton4.TabIndex = 6
        Me.CButton4.Text = "A"
        Me.CButton4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton4.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButton4.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButton4.TextShadow = System.Drawing.Color.LightSteelBlue
        Me.CButton4.TextShadowShow = True
        '
        'CButton2
        '
        Me.CButton2.BorderColor = System.Drawing.Color.SaddleBrown
        DesignerRectTracker21.IsActive = False
        DesignerRectTracker21.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker21.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton2.CenterPtTracker = DesignerRectTracker21
        CustomBlendItems11.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(96, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(96, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(184, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(11, Byte), Integer))}
        CustomBlendItems11.iPoint = New Single() {0.0!, 0.1586716!, 0.4944649!, 0.6715867!, 1.0!}
        Me.CButton2.ColorFillBlend = CustomBlendItems11
        Me.CButton2.ColorFillSolid = System.Drawing.Color.SandyBrown
        Me.CButton2.Corners.All = CType(20, Short)
        Me.CButton2.Corners.LowerLeft = CType(20, Short)
        Me.CButton2.Corners.LowerRight = CType(20, Short)
        Me.CButton2.Corners.UpperLeft = CType(20, Short)
        Me.CButton2.Corners.UpperRight = CType(20, Short)
        Me.CButton2.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButton2.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.CButton2.FocalPoints.CenterPtX = 0.4823529!
        Me.CButton2.FocalPoints.CenterPtY = 0.6!
        Me.CButton2.FocalPoints.FocusPtX = 0.0!
        Me.CButton2.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker22.IsActive = False
        DesignerRectTracker22.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker22.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton2.FocusPtTracker = DesignerRectTracker22
        Me.CButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton2.ForeColor = System.Drawing.Color.Navy
        Me.CButton2.Image = Nothing
        Me.CButton2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton2.ImageIndex = 0
        Me.CButton2.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButton2.Location = New System.Drawing.Point(241, 25)
        Me.CButton2.Name = "CButton2"
        Me.CButton2.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButton2.SideImage = Nothing
        Me.CButton2.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButton2.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButton2.Size = New System.Drawing.Size(85, 40)
        Me.CButton2.TabIndex = 6
        Me.CButton2.Text = "Rounded"
        Me.CButton2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButton2.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButton2.TextShadow = System.Drawing.Color.LightSteelBlue
        Me.CButton2.TextShadowShow = True
        '
        'CButton3
        '
        Me.CButton3.BorderColor = System.Drawing.Color.SaddleBrown
        DesignerRectTracker23.IsActive = False
        DesignerRectTracker23.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker23.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton3.CenterPtTracker = DesignerRectTracker23
        CustomBlendItems12.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(19, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(170, Byte), Integer))}
        CustomBlendItems12.iPoint = New Single() {0.0!, 1.0!}
        Me.CButton3.ColorFillBlend = CustomBlendItems12
        Me.CButton3.ColorFillSolid = System.Drawing.Color.OrangeRed
        Me.CButton3.Corners.All = CType(0, Short)
        Me.CButton3.Corners.LowerLeft = CType(0, Short)
        Me.CButton3.Corners.LowerRight = CType(0, Short)
        Me.CButton3.Corners.UpperLeft = CType(0, Short)
        Me.CButton3.Corners.UpperRight = CType(0, Short)
        Me.CButton3.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.CButton3.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.CButton3.FocalPoints.CenterPtX = 0.5!
        Me.CButton3.FocalPoints.CenterPtY = 0.5!
        Me.CButton3.FocalPoints.FocusPtX = 0.7078652!
        Me.CButton3.FocalPoints.FocusPtY = 0.5142857!
        DesignerRectTracker24.IsActive = False
        DesignerRectTracker24.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker24.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton3.FocusPtTracker = DesignerRectTracker24
        Me.CButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton3.ForeColor = System.Drawing.Color.Navy
        Me.CButton3.Image = Nothing
        Me.CButton3.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton3.ImageIndex = 0
        Me.CButton3.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButton3.Location = New System.Drawing.Point(470, 39)
        Me.CButton3.Name = "CButton3"
        Me.CButton3.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButton3.SideImage = Nothing
        Me.CButton3.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButton3.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButton3.Size = New System.Drawing.Size(89, 35)
        Me.CButton3.TabIndex = 6
        Me.CButton3.Text = "Squared"
        Me.CButton3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton3.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButton3.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButton3.TextShadow = System.Drawing.Color.LightSteelBlue
        Me.CButton3.TextShadowShow = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.CButtonCustom)
        Me.GroupBox3.Location = New System.Drawing.Point(160, 10)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(173, 132)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Standard Button versus CButton"
        '
        'CButtonCustom
        '
        Me.CButtonCustom.BackColor = System.Drawing.Color.Transparent
        Me.CButtonCustom.BorderColor = System.Drawing.Color.DarkBlue
        DesignerRectTracker25.IsActive = False
        DesignerRectTracker25.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker25.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonCustom.CenterPtTracker = DesignerRectTracker25
        CustomBlendItems13.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(176, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(222, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(237, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))}
        CustomBlendItems13.iPoint = New Single() {0.0!, 0.3978495!, 0.5907474!, 0.6548043!, 1.0!}
        Me.CButtonCustom.ColorFillBlend = CustomBlendItems13
        Me.CButtonCustom.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonCustom.Corners.All = CType(-1, Short)
        Me.CButtonCustom.Corners.LowerLeft = CType(16, Short)
        Me.CButtonCustom.Corners.LowerRight = CType(15, Short)
        Me.CButtonCustom.Corners.UpperLeft = CType(16, Short)
        Me.CButtonCustom.Corners.UpperRight = CType(15, Short)
        Me.CButtonCustom.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.CButtonCustom.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButtonCustom.FocalPoints.CenterPtX = 0.4782609!
        Me.CButtonCustom.FocalPoints.CenterPtY = 0.0!
        Me.CButtonCustom.FocalPoints.FocusPtX = 1.0!
        Me.CButtonCustom.FocalPoints.FocusPtY = 0.2619048!
        DesignerRectTracker26.IsActive = False
        DesignerRectTracker26.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker26.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonCustom.FocusPtTracker = DesignerRectTracker26
        Me.CButtonCustom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonCustom.ForeColor = System.Drawing.Color.White
        Me.CButtonCustom.Image = CType(resources.GetObject("CButtonCustom.Image"), System.Drawing.Image)
        Me.CButtonCustom.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonCustom.ImageIndex = 0
        Me.CButtonCustom.Imagelist = Me.ImageList1
        Me.CButtonCustom.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonCustom.Location = New System.Drawing.Point(19, 86)
        Me.CButtonCustom.Margin = New System.Windows.Forms.Padding(0)
        Me.CButtonCustom.Name = "CButtonCustom"
        Me.CButtonCustom.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButtonCustom.SideImage = Nothing
        Me.CButtonCustom.SideImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonCustom.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButtonCustom.Size = New System.Drawing.Size(138, 33)
        Me.CButtonCustom.TabIndex = 0
        Me.CButtonCustom.Text = "Custom Button"
        Me.CButtonCustom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonCustom.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CButtonCustom.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButtonCustom.TextShadowShow = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CButtonON)
        Me.GroupBox4.Controls.Add(Me.CButtonEllipse)
        Me.GroupBox4.Controls.Add(Me.CButtonRound2)
        Me.GroupBox4.Controls.Add(Me.CButtonRound)
        Me.GroupBox4.Location = New System.Drawing.Point(5, 237)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(235, 218)
        Me.GroupBox4.TabIndex = 10
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Round Buttons"
        '
        'CButtonON
        '
        Me.CButtonON.BackColor = System.Drawing.Color.Transparent
        Me.CButtonON.BorderColor = System.Drawing.Color.Green
        DesignerRectTracker27.IsActive = False
        DesignerRectTracker27.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker27.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonON.CenterPtTracker = DesignerRectTracker27
        CustomBlendItems14.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))}
        CustomBlendItems14.iPoint = New Single() {0.0!, 1.0!}
        Me.CButtonON.ColorFillBlend = CustomBlendItems14
        Me.CButtonON.ColorFillSolid = System.Drawing.Color.LimeGreen
        Me.CButtonON.Corners.All = CType(6, Short)
        Me.CButtonON.Corners.LowerLeft = CType(6, Short)
        Me.CButtonON.Corners.LowerRight = CType(6, Short)
        Me.CButtonON.Corners.UpperLeft = CType(6, Short)
        Me.CButtonON.Corners.UpperRight = CType(6, Short)
        Me.CButtonON.FillType = CustomControlsLib.MyButton.eFillType.Solid
        Me.CButtonON.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.CButtonON.FocalPoints.CenterPtX = 0.5!
        Me.CButtonON.FocalPoints.CenterPtY = 0.5!
        Me.CButtonON.FocalPoints.FocusPtX = 0.0!
        Me.CButtonON.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker28.IsActive = False
        DesignerRectTracker28.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker28.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonON.FocusPtTracker = DesignerRectTracker28
        Me.CButtonON.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonON.ForeColor = System.Drawing.Color.DarkGreen
        Me.CButtonON.Image = Nothing
        Me.CButtonON.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonON.ImageIndex = 0
        Me.CButtonON.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonON.Location = New System.Drawing.Point(96, 99)
        Me.CButtonON.Margin = New System.Windows.Forms.Padding(0)
        Me.CButtonON.Name = "CButtonON"
        Me.CButtonON.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.CButtonON.SideImage = Nothing
        Me.CButtonON.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonON.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButtonON.Size = New System.Drawing.Size(40, 40)
        Me.CButtonON.TabIndex = 0
        Me.CButtonON.Text = "On"
        Me.CButtonON.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonON.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CButtonON.TextMargin = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.CButtonON.TextShadow = System.Drawing.Color.MintCream
        Me.CButtonON.TextShadowShow = True
        '
        'CButtonEllipse
        '
        Me.CButtonEllipse.BackColor = System.Drawing.Color.Transparent
        Me.CButtonEllipse.BorderColor = System.Drawing.Color.DarkRed
        DesignerRectTracker29.IsActive = False
        DesignerRectTracker29.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker29.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonEllipse.CenterPtTracker = DesignerRectTracker29
        CustomBlendItems15.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(92, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(225, Byte), Integer))}
        CustomBlendItems15.iPoint = New Single() {0.0!, 0.4587814!, 0.874552!, 1.0!}
        Me.CButtonEllipse.ColorFillBlend = CustomBlendItems15
        Me.CButtonEllipse.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonEllipse.Corners.All = CType(6, Short)
        Me.CButtonEllipse.Corners.LowerLeft = CType(6, Short)
        Me.CButtonEllipse.Corners.LowerRight = CType(6, Short)
        Me.CButtonEllipse.Corners.UpperLeft = CType(6, Short)
        Me.CButtonEllipse.Corners.UpperRight = CType(6, Short)
        Me.CButtonEllipse.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.CButtonEllipse.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.CButtonEllipse.FocalPoints.CenterPtX = 0.3!
        Me.CButtonEllipse.FocalPoints.CenterPtY = 0.2181818!
        Me.CButtonEllipse.FocalPoints.FocusPtX = 0.0!
        Me.CButtonEllipse.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker30.IsActive = False
        DesignerRectTracker30.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker30.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonEllipse.FocusPtTracker = DesignerRectTracker30
        Me.CButtonEllipse.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonEllipse.ForeColor = System.Drawing.Color.White
        Me.CButtonEllipse.Image = Nothing
        Me.CButtonEllipse.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonEllipse.ImageIndex = 0
        Me.CButtonEllipse.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonEllipse.Location = New System.Drawing.Point(70, 152)
        Me.CButtonEllipse.Margin = New System.Windows.Forms.Padding(0)
        Me.CButtonEllipse.Name = "CButtonEllipse"
        Me.CButtonEllipse.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.CButtonEllipse.SideImage = Nothing
        Me.CButtonEllipse.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonEllipse.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButtonEllipse.Size = New System.Drawing.Size(90, 55)
        Me.CButtonEllipse.TabIndex = 0
        Me.CButtonEllipse.Text = "Ellipse"
        Me.CButtonEllipse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonEllipse.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CButtonEllipse.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButtonEllipse.TextShadowShow = True
        '
        'CButtonRound2
        '
        Me.CButtonRound2.BackColor = System.Drawing.Color.Transparent
        Me.CButtonRound2.BorderColor = System.Drawing.Color.DarkBlue
        DesignerRectTracker31.IsActive = False
        DesignerRectTracker31.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker31.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonRound2.CenterPtTracker = DesignerRectTracker31
        CustomBlendItems16.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))}
        CustomBlendItems16.iPoint = New Single() {0.0!, 1.0!}
        Me.CButtonRound2.ColorFillBlend = CustomBlendItems16
        Me.CButtonRound2.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonRound2.Corners.All = CType(6, Short)
        Me.CButtonRound2.Corners.LowerLeft = CType(6, Short)
        Me.CButtonRound2.Corners.LowerRight = CType(6, Short)
        Me.CButtonRound2.Corners.UpperLeft = CType(6, Short)
        Me.CButtonRound2.Corners.UpperRight = CType(6, Short)
        Me.CButtonRound2.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.CButtonRound2.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.CButtonRound2.FocalPoints.CenterPtX = 0.5!
        Me.CButtonRound2.FocalPoints.CenterPtY = 0.5!
        Me.CButtonRound2.FocalPoints.FocusPtX = 1.0!
        Me.CButtonRound2.FocalPoints.FocusPtY = 0.3777778!
        DesignerRectTracker32.IsActive = False
        DesignerRectTracker32.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker32.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonRound2.FocusPtTracker = DesignerRectTracker32
        Me.CButtonRound2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonRound2.ForeColor = System.Drawing.Color.White
        Me.CButtonRound2.Image = CType(resources.GetObject("CButtonRound2.Image"), System.Drawing.Image)
        Me.CButtonRound2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonRound2.ImageIndex = 0
        Me.CButtonRound2.Imagelist = Nothing
        Me.CButtonRound2.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonRound2.Location = New System.Drawing.Point(133, 21)
        Me.CButtonRound2.Margin = New System.Windows.Forms.Padding(0)
        Me.CButtonRound2.Name = "CButtonRound2"
        Me.CButtonRound2.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.CButtonRound2.SideImage = Nothing
        Me.CButtonRound2.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonRound2.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButtonRound2.Size = New System.Drawing.Size(90, 90)
        Me.CButtonRound2.TabIndex = 0
        Me.CButtonRound2.Text = "Search"
        Me.CButtonRound2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonRound2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CButtonRound2.TextMargin = New System.Windows.Forms.Padding(0)
        '
        'CButtonRound
        '
        Me.CButtonRound.BackColor = System.Drawing.Color.Transparent
        Me.CButtonRound.BorderShow = False
        DesignerRectTracker33.IsActive = False
        DesignerRectTracker33.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker33.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonRound.CenterPtTracker = DesignerRectTracker33
        CustomBlendItems17.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))}
        CustomBlendItems17.iPoint = New Single() {0.0!, 1.0!}
        Me.CButtonRound.ColorFillBlend = CustomBlendItems17
        Me.CButtonRound.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonRound.Corners.All = CType(6, Short)
        Me.CButtonRound.Corners.LowerLeft = CType(6, Short)
        Me.CButtonRound.Corners.LowerRight = CType(6, Short)
        Me.CButtonRound.Corners.UpperLeft = CType(6, Short)
        Me.CButtonRound.Corners.UpperRight = CType(6, Short)
        Me.CButtonRound.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.CButtonRound.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.CButtonRound.FocalPoints.CenterPtX = 0.5!
        Me.CButtonRound.FocalPoints.CenterPtY = 0.5!
        Me.CButtonRound.FocalPoints.FocusPtX = 0.0!
        Me.CButtonRound.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker34.IsActive = False
        DesignerRectTracker34.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker34.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonRound.FocusPtTracker = DesignerRectTracker34
        Me.CButtonRound.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonRound.ForeColor = System.Drawing.Color.GhostWhite
        Me.CButtonRound.Image = Nothing
        Me.CButtonRound.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonRound.ImageIndex = 0
        Me.CButtonRound.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonRound.Location = New System.Drawing.Point(10, 21)
        Me.CButtonRound.Margin = New System.Windows.Forms.Padding(0)
        Me.CButtonRound.Name = "CButtonRound"
        Me.CButtonRound.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.CButtonRound.SideImage = Nothing
        Me.CButtonRound.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonRound.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButtonRound.Size = New System.Drawing.Size(90, 90)
        Me.CButtonRound.TabIndex = 0
        Me.CButtonRound.Text = "Round Custom Button"
        Me.CButtonRound.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonRound.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CButtonRound.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButtonRound.TextShadowShow = True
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
        Me.GroupBox5.Text = "CButtons over a Panel with Background Image"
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
        Me.GroupBox6.Controls.Add(Me.CButtonBubble)
        Me.GroupBox6.Controls.Add(Me.chkEnabledExamples)
        Me.GroupBox6.Controls.Add(Me.CButtonGDExit)
        Me.GroupBox6.Controls.Add(Me.CButtonJack)
        Me.GroupBox6.Controls.Add(Me.CButtonBob)
        Me.GroupBox6.Controls.Add(Me.CButtonDuhMan)
        Me.GroupBox6.Controls.Add(Me.CButtonHHG)
        Me.GroupBox6.Controls.Add(Me.CButtonBB)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 461)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(582, 262)
        Me.GroupBox6.TabIndex = 11
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Examples of CButtons with Side Images"
        '
        'CButtonBubble
        '
        Me.CButtonBubble.BackColor = System.Drawing.Color.Transparent
        Me.CButtonBubble.BorderShow = False
        DesignerRectTracker35.IsActive = False
        DesignerRectTracker35.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker35.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonBubble.CenterPtTracker = DesignerRectTracker35
        CustomBlendItems18.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))}
        CustomBlendItems18.iPoint = New Single() {0.0!, 0.1734317!, 1.0!}
        Me.CButtonBubble.ColorFillBlend = CustomBlendItems18
        Me.CButtonBubble.ColorFillSolid = System.Drawing.Color.Blue
        Me.CButtonBubble.Corners.All = CType(6, Short)
        Me.CButtonBubble.Corners.LowerLeft = CType(6, Short)
        Me.CButtonBubble.Corners.LowerRight = CType(6, Short)
        Me.CButtonBubble.Corners.UpperLeft = CType(6, Short)
        Me.CButtonBubble.Corners.UpperRight = CType(6, Short)
        Me.CButtonBubble.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.CButtonBubble.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.CButtonBubble.FocalPoints.CenterPtX = 0.56!
        Me.CButtonBubble.FocalPoints.CenterPtY = 0.5066667!
        Me.CButtonBubble.FocalPoints.FocusPtX = 0.0!
        Me.CButtonBubble.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker36.IsActive = False
        DesignerRectTracker36.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker36.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonBubble.FocusPtTracker = DesignerRectTracker36
        Me.CButtonBubble.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonBubble.ForeColor = System.Drawing.Color.AliceBlue
        Me.CButtonBubble.Image = Nothing
        Me.CButtonBubble.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonBubble.ImageIndex = 0
        Me.CButtonBubble.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonBubble.Location = New System.Drawing.Point(469, 102)
        Me.CButtonBubble.Name = "CButtonBubble"
        Me.CButtonBubble.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.CButtonBubble.SideImage = CType(resources.GetObject("CButtonBubble.SideImage"), System.Drawing.Image)
        Me.CButtonBubble.SideImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonBubble.SideImageSize = New System.Drawing.Size(75, 75)
        Me.CButtonBubble.Size = New System.Drawing.Size(75, 75)
        Me.CButtonBubble.TabIndex = 12
        Me.CButtonBubble.Text = "Bubble"
        Me.CButtonBubble.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonBubble.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButtonBubble.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButtonBubble.TextShadow = System.Drawing.Color.Navy
        Me.CButtonBubble.TextShadowShow = True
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
        'CButtonGDExit
        '
        Me.CButtonGDExit.BorderColor = System.Drawing.Color.Indigo
        DesignerRectTracker37.IsActive = False
        DesignerRectTracker37.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker37.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonGDExit.CenterPtTracker = DesignerRectTracker37
        CustomBlendItems19.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(216, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(211, Byte), Integer))}
        CustomBlendItems19.iPoint = New Single() {0.0!, 1.0!}
        Me.CButtonGDExit.ColorFillBlend = CustomBlendItems19
        Me.CButtonGDExit.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonGDExit.Corners.All = CType(6, Short)
        Me.CButtonGDExit.Corners.LowerLeft = CType(6, Short)
        Me.CButtonGDExit.Corners.LowerRight = CType(6, Short)
        Me.CButtonGDExit.Corners.UpperLeft = CType(6, Short)
        Me.CButtonGDExit.Corners.UpperRight = CType(6, Short)
        Me.CButtonGDExit.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButtonGDExit.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.CButtonGDExit.FocalPoints.CenterPtX = 0.5!
        Me.CButtonGDExit.FocalPoints.CenterPtY = 0.5!
        Me.CButtonGDExit.FocalPoints.FocusPtX = 0.0!
        Me.CButtonGDExit.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker38.IsActive = False
        DesignerRectTracker38.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker38.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonGDExit.FocusPtTracker = DesignerRectTracker38
        Me.CButtonGDExit.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonGDExit.ForeColor = System.Drawing.Color.Indigo
        Me.CButtonGDExit.Image = Nothing
        Me.CButtonGDExit.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonGDExit.ImageIndex = 0
        Me.CButtonGDExit.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonGDExit.Location = New System.Drawing.Point(446, 195)
        Me.CButtonGDExit.Name = "CButtonGDExit"
        Me.CButtonGDExit.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButtonGDExit.SideImage = CType(resources.GetObject("CButtonGDExit.SideImage"), System.Drawing.Image)
        Me.CButtonGDExit.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonGDExit.SideImageSize = New System.Drawing.Size(60, 50)
        Me.CButtonGDExit.Size = New System.Drawing.Size(129, 61)
        Me.CButtonGDExit.TabIndex = 14
        Me.CButtonGDExit.Text = "Gonzo Diver EXIT"
        Me.CButtonGDExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonGDExit.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButtonGDExit.TextMargin = New System.Windows.Forms.Padding(60, 0, 0, 0)
        Me.CButtonGDExit.TextShadow = System.Drawing.Color.Thistle
        Me.CButtonGDExit.TextShadowShow = True
        '
        'CButtonJack
        '
        Me.CButtonJack.BackColor = System.Drawing.Color.Transparent
        Me.CButtonJack.BorderColor = System.Drawing.Color.Silver
        DesignerRectTracker39.IsActive = False
        DesignerRectTracker39.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker39.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonJack.CenterPtTracker = DesignerRectTracker39
        CustomBlendItems20.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}
        CustomBlendItems20.iPoint = New Single() {0.0!, 1.0!}
        Me.CButtonJack.ColorFillBlend = CustomBlendItems20
        Me.CButtonJack.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonJack.Corners.All = CType(6, Short)
        Me.CButtonJack.Corners.LowerLeft = CType(6, Short)
        Me.CButtonJack.Corners.LowerRight = CType(6, Short)
        Me.CButtonJack.Corners.UpperLeft = CType(6, Short)
        Me.CButtonJack.Corners.UpperRight = CType(6, Short)
        Me.CButtonJack.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButtonJack.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButtonJack.FocalPoints.CenterPtX = 0.5!
        Me.CButtonJack.FocalPoints.CenterPtY = 0.5!
        Me.CButtonJack.FocalPoints.FocusPtX = 0.0!
        Me.CButtonJack.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker40.IsActive = False
        DesignerRectTracker40.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker40.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonJack.FocusPtTracker = DesignerRectTracker40
        Me.CButtonJack.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonJack.Image = Nothing
        Me.CButtonJack.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonJack.ImageIndex = 0
        Me.CButtonJack.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonJack.Location = New System.Drawing.Point(199, 100)
        Me.CButtonJack.Name = "CButtonJack"
        Me.CButtonJack.Padding = New System.Windows.Forms.Padding(0, 8, 30, 8)
        Me.CButtonJack.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButtonJack.SideImage = CType(resources.GetObject("CButtonJack.SideImage"), System.Drawing.Image)
        Me.CButtonJack.SideImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CButtonJack.SideImageSize = New System.Drawing.Size(40, 40)
        Me.CButtonJack.Size = New System.Drawing.Size(118, 46)
        Me.CButtonJack.TabIndex = 2
        Me.CButtonJack.Text = "Jack"
        Me.CButtonJack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonJack.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButtonJack.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButtonJack.TextShadow = System.Drawing.Color.Silver
        Me.CButtonJack.TextShadowShow = True
        '
        'CButtonBob
        '
        Me.CButtonBob.BackColor = System.Drawing.Color.Transparent
        Me.CButtonBob.BorderColor = System.Drawing.Color.DarkBlue
        Me.CButtonBob.BorderShow = False
        DesignerRectTracker41.IsActive = False
        DesignerRectTracker41.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker41.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonBob.CenterPtTracker = DesignerRectTracker41
        CustomBlendItems21.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(255, Byte), Integer))}
        CustomBlendItems21.iPoint = New Single() {0.0!, 0.1541219!, 0.2177122!, 0.2583026!, 1.0!}
        Me.CButtonBob.ColorFillBlend = CustomBlendItems21
        Me.CButtonBob.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonBob.Corners.All = CType(0, Short)
        Me.CButtonBob.Corners.LowerLeft = CType(0, Short)
        Me.CButtonBob.Corners.LowerRight = CType(0, Short)
        Me.CButtonBob.Corners.UpperLeft = CType(0, Short)
        Me.CButtonBob.Corners.UpperRight = CType(0, Short)
        Me.CButtonBob.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.CButtonBob.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.CButtonBob.FocalPoints.CenterPtX = 0.6146342!
        Me.CButtonBob.FocalPoints.CenterPtY = 0.2248062!
        Me.CButtonBob.FocalPoints.FocusPtX = 0.618!
        Me.CButtonBob.FocalPoints.FocusPtY = 0.098!
        DesignerRectTracker42.IsActive = False
        DesignerRectTracker42.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker42.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonBob.FocusPtTracker = DesignerRectTracker42
        Me.CButtonBob.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonBob.ForeColor = System.Drawing.Color.Yellow
        Me.CButtonBob.Image = Nothing
        Me.CButtonBob.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonBob.ImageIndex = 0
        Me.CButtonBob.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonBob.Location = New System.Drawing.Point(355, 18)
        Me.CButtonBob.Name = "CButtonBob"
        Me.CButtonBob.Padding = New System.Windows.Forms.Padding(60, 0, 0, 70)
        Me.CButtonBob.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButtonBob.SideImage = CType(resources.GetObject("CButtonBob.SideImage"), System.Drawing.Image)
        Me.CButtonBob.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonBob.SideImageSize = New System.Drawing.Size(125, 125)
        Me.CButtonBob.Size = New System.Drawing.Size(205, 129)
        Me.CButtonBob.TabIndex = 2
        Me.CButtonBob.Text = "Sponge Bob"
        Me.CButtonBob.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonBob.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButtonBob.TextMargin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.CButtonBob.TextShadow = System.Drawing.Color.LightGray
        '
        'CButtonDuhMan
        '
        Me.CButtonDuhMan.BorderColor = System.Drawing.Color.DarkBlue
        DesignerRectTracker43.IsActive = False
        DesignerRectTracker43.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker43.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonDuhMan.CenterPtTracker = DesignerRectTracker43
        CustomBlendItems22.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))}
        CustomBlendItems22.iPoint = New Single() {0.0!, 1.0!}
        Me.CButtonDuhMan.ColorFillBlend = CustomBlendItems22
        Me.CButtonDuhMan.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonDuhMan.Corners.All = CType(6, Short)
        Me.CButtonDuhMan.Corners.LowerLeft = CType(6, Short)
        Me.CButtonDuhMan.Corners.LowerRight = CType(6, Short)
        Me.CButtonDuhMan.Corners.UpperLeft = CType(6, Short)
        Me.CButtonDuhMan.Corners.UpperRight = CType(6, Short)
        Me.CButtonDuhMan.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButtonDuhMan.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.CButtonDuhMan.FocalPoints.CenterPtX = 0.5!
        Me.CButtonDuhMan.FocalPoints.CenterPtY = 0.5!
        Me.CButtonDuhMan.FocalPoints.FocusPtX = 0.0!
        Me.CButtonDuhMan.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker44.IsActive = False
        DesignerRectTracker44.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker44.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonDuhMan.FocusPtTracker = DesignerRectTracker44
        Me.CButtonDuhMan.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonDuhMan.ForeColor = System.Drawing.Color.Red
        Me.CButtonDuhMan.Image = Nothing
        Me.CButtonDuhMan.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonDuhMan.ImageIndex = 0
        Me.CButtonDuhMan.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonDuhMan.Location = New System.Drawing.Point(23, 163)
        Me.CButtonDuhMan.Name = "CButtonDuhMan"
        Me.CButtonDuhMan.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButtonDuhMan.SideImage = CType(resources.GetObject("CButtonDuhMan.SideImage"), System.Drawing.Image)
        Me.CButtonDuhMan.SideImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CButtonDuhMan.SideImageSize = New System.Drawing.Size(60, 75)
        Me.CButtonDuhMan.Size = New System.Drawing.Size(181, 83)
        Me.CButtonDuhMan.TabIndex = 13
        Me.CButtonDuhMan.Text = "Starman Homer"
        Me.CButtonDuhMan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonDuhMan.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButtonDuhMan.TextMargin = New System.Windows.Forms.Padding(60, 0, 0, 0)
        Me.CButtonDuhMan.TextShadow = System.Drawing.Color.LightSteelBlue
        Me.CButtonDuhMan.TextShadowShow = True
        '
        'CButtonHHG
        '
        Me.CButtonHHG.BackColor = System.Drawing.Color.Transparent
        Me.CButtonHHG.BorderColor = System.Drawing.Color.DarkGreen
        DesignerRectTracker45.IsActive = False
        DesignerRectTracker45.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker45.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonHHG.CenterPtTracker = DesignerRectTracker45
        CustomBlendItems23.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))}
        CustomBlendItems23.iPoint = New Single() {0.0!, 1.0!}
        Me.CButtonHHG.ColorFillBlend = CustomBlendItems23
        Me.CButtonHHG.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonHHG.Corners.All = CType(6, Short)
        Me.CButtonHHG.Corners.LowerLeft = CType(6, Short)
        Me.CButtonHHG.Corners.LowerRight = CType(6, Short)
        Me.CButtonHHG.Corners.UpperLeft = CType(6, Short)
        Me.CButtonHHG.Corners.UpperRight = CType(6, Short)
        Me.CButtonHHG.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButtonHHG.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButtonHHG.FocalPoints.CenterPtX = 0.5!
        Me.CButtonHHG.FocalPoints.CenterPtY = 0.5!
        Me.CButtonHHG.FocalPoints.FocusPtX = 0.0!
        Me.CButtonHHG.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker46.IsActive = False
        DesignerRectTracker46.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker46.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonHHG.FocusPtTracker = DesignerRectTracker46
        Me.CButtonHHG.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonHHG.ForeColor = System.Drawing.Color.Red
        Me.CButtonHHG.Image = Nothing
        Me.CButtonHHG.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonHHG.ImageIndex = 0
        Me.CButtonHHG.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonHHG.Location = New System.Drawing.Point(243, 152)
        Me.CButtonHHG.Name = "CButtonHHG"
        Me.CButtonHHG.Padding = New System.Windows.Forms.Padding(0, 35, 0, 0)
        Me.CButtonHHG.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.CButtonHHG.SideImage = CType(resources.GetObject("CButtonHHG.SideImage"), System.Drawing.Image)
        Me.CButtonHHG.SideImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CButtonHHG.SideImageSize = New System.Drawing.Size(75, 50)
        Me.CButtonHHG.Size = New System.Drawing.Size(181, 92)
        Me.CButtonHHG.TabIndex = 2
        Me.CButtonHHG.Text = "Don't Panic!"
        Me.CButtonHHG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonHHG.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButtonHHG.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButtonHHG.TextShadow = System.Drawing.Color.LightGray
        Me.CButtonHHG.TextShadowShow = True
        '
        'CButtonBB
        '
        DesignerRectTracker47.IsActive = False
        DesignerRectTracker47.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker47.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonBB.CenterPtTracker = DesignerRectTracker47
        CustomBlendItems24.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(19, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))}
        CustomBlendItems24.iPoint = New Single() {0.0!, 0.5092251!, 1.0!}
        Me.CButtonBB.ColorFillBlend = CustomBlendItems24
        Me.CButtonBB.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonBB.Corners.All = CType(25, Short)
        Me.CButtonBB.Corners.LowerLeft = CType(25, Short)
        Me.CButtonBB.Corners.LowerRight = CType(25, Short)
        Me.CButtonBB.Corners.UpperLeft = CType(25, Short)
        Me.CButtonBB.Corners.UpperRight = CType(25, Short)
        Me.CButtonBB.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButtonBB.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.CButtonBB.FocalPoints.CenterPtX = 0.5!
        Me.CButtonBB.FocalPoints.CenterPtY = 0.5!
        Me.CButtonBB.FocalPoints.FocusPtX = 0.0!
        Me.CButtonBB.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker48.IsActive = False
        DesignerRectTracker48.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker48.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonBB.FocusPtTracker = DesignerRectTracker48
        Me.CButtonBB.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButtonBB.ForeColor = System.Drawing.Color.SandyBrown
        Me.CButtonBB.Image = Nothing
        Me.CButtonBB.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonBB.ImageIndex = 0
        Me.CButtonBB.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonBB.Location = New System.Drawing.Point(23, 20)
        Me.CButtonBB.Name = "CButtonBB"
        Me.CButtonBB.Padding = New System.Windows.Forms.Padding(85, 18, 0, 42)
        Me.CButtonBB.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButtonBB.SideImage = CType(resources.GetObject("CButtonBB.SideImage"), System.Drawing.Image)
        Me.CButtonBB.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonBB.SideImageSize = New System.Drawing.Size(100, 103)
        Me.CButtonBB.Size = New System.Drawing.Size(239, 111)
        Me.CButtonBB.TabIndex = 3
        Me.CButtonBB.Text = "Memory Lane"
        Me.CButtonBB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonBB.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButtonBB.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButtonBB.TextShadow = System.Drawing.Color.DarkGreen
        Me.CButtonBB.TextShadowShow = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.panMoveLabel)
        Me.GroupBox7.Controls.Add(Me.CButtonMoveCenter)
        Me.GroupBox7.Controls.Add(Me.CButtonMoveDn)
        Me.GroupBox7.Controls.Add(Me.CButtonMoveUp)
        Me.GroupBox7.Controls.Add(Me.CButtonMoveRight)
        Me.GroupBox7.Controls.Add(Me.CButtonMoveLeft)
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
        'CButtonMoveCenter
        '
        DesignerRectTracker49.IsActive = False
        DesignerRectTracker49.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker49.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonMoveCenter.CenterPtTracker = DesignerRectTracker49
        CustomBlendItems25.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))}
        CustomBlendItems25.iPoint = New Single() {0.0!, 1.0!}
        Me.CButtonMoveCenter.ColorFillBlend = CustomBlendItems25
        Me.CButtonMoveCenter.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonMoveCenter.Corners.All = CType(6, Short)
        Me.CButtonMoveCenter.Corners.LowerLeft = CType(6, Short)
        Me.CButtonMoveCenter.Corners.LowerRight = CType(6, Short)
        Me.CButtonMoveCenter.Corners.UpperLeft = CType(6, Short)
        Me.CButtonMoveCenter.Corners.UpperRight = CType(6, Short)
        Me.CButtonMoveCenter.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.CButtonMoveCenter.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButtonMoveCenter.FocalPoints.CenterPtX = 0.5!
        Me.CButtonMoveCenter.FocalPoints.CenterPtY = 0.5!
        Me.CButtonMoveCenter.FocalPoints.FocusPtX = 0.0!
        Me.CButtonMoveCenter.FocalPoints.FocusPtY = 0.0!
        DesignerRectTracker50.IsActive = False
        DesignerRectTracker50.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker50.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonMoveCenter.FocusPtTracker = DesignerRectTracker50
        Me.CButtonMoveCenter.Image = Nothing
        Me.CButtonMoveCenter.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonMoveCenter.ImageIndex = 0
        Me.CButtonMoveCenter.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonMoveCenter.Location = New System.Drawing.Point(164, 55)
        Me.CButtonMoveCenter.Name = "CButtonMoveCenter"
        Me.CButtonMoveCenter.Shape = CustomControlsLib.MyButton.eShape.Ellipse
        Me.CButtonMoveCenter.SideImage = Nothing
        Me.CButtonMoveCenter.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonMoveCenter.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButtonMoveCenter.Size = New System.Drawing.Size(27, 27)
        Me.CButtonMoveCenter.TabIndex = 15
        Me.CButtonMoveCenter.Text = ""
        Me.CButtonMoveCenter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonMoveCenter.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButtonMoveCenter.TextMargin = New System.Windows.Forms.Padding(0)
        '
        'CButtonMoveDn
        '
        DesignerRectTracker51.IsActive = False
        DesignerRectTracker51.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker51.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonMoveDn.CenterPtTracker = DesignerRectTracker51
        CustomBlendItems26.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))}
        CustomBlendItems26.iPoint = New Single() {0.0!, 1.0!}
        Me.CButtonMoveDn.ColorFillBlend = CustomBlendItems26
        Me.CButtonMoveDn.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonMoveDn.Corners.All = CType(6, Short)
        Me.CButtonMoveDn.Corners.LowerLeft = CType(6, Short)
        Me.CButtonMoveDn.Corners.LowerRight = CType(6, Short)
        Me.CButtonMoveDn.Corners.UpperLeft = CType(6, Short)
        Me.CButtonMoveDn.Corners.UpperRight = CType(6, Short)
        Me.CButtonMoveDn.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.CButtonMoveDn.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButtonMoveDn.FocalPoints.CenterPtX = 0.5!
        Me.CButtonMoveDn.FocalPoints.CenterPtY = 0.4!
        Me.CButtonMoveDn.FocalPoints.FocusPtX = 0.1!
        Me.CButtonMoveDn.FocalPoints.FocusPtY = 0.3!
        DesignerRectTracker52.IsActive = False
        DesignerRectTracker52.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker52.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonMoveDn.FocusPtTracker = DesignerRectTracker52
        Me.CButtonMoveDn.Image = Nothing
        Me.CButtonMoveDn.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonMoveDn.ImageIndex = 0
        Me.CButtonMoveDn.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonMoveDn.Location = New System.Drawing.Point(162, 86)
        Me.CButtonMoveDn.Name = "CButtonMoveDn"
        Me.CButtonMoveDn.Shape = CustomControlsLib.MyButton.eShape.TriangleDown
        Me.CButtonMoveDn.SideImage = Nothing
        Me.CButtonMoveDn.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonMoveDn.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButtonMoveDn.Size = New System.Drawing.Size(30, 40)
        Me.CButtonMoveDn.TabIndex = 15
        Me.CButtonMoveDn.Text = ""
        Me.CButtonMoveDn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonMoveDn.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButtonMoveDn.TextMargin = New System.Windows.Forms.Padding(0)
        '
        'CButtonMoveUp
        '
        DesignerRectTracker53.IsActive = False
        DesignerRectTracker53.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker53.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonMoveUp.CenterPtTracker = DesignerRectTracker53
        CustomBlendItems27.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))}
        CustomBlendItems27.iPoint = New Single() {0.0!, 1.0!}
        Me.CButtonMoveUp.ColorFillBlend = CustomBlendItems27
        Me.CButtonMoveUp.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonMoveUp.Corners.All = CType(6, Short)
        Me.CButtonMoveUp.Corners.LowerLeft = CType(6, Short)
        Me.CButtonMoveUp.Corners.LowerRight = CType(6, Short)
        Me.CButtonMoveUp.Corners.UpperLeft = CType(6, Short)
        Me.CButtonMoveUp.Corners.UpperRight = CType(6, Short)
        Me.CButtonMoveUp.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.CButtonMoveUp.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButtonMoveUp.FocalPoints.CenterPtX = 0.5!
        Me.CButtonMoveUp.FocalPoints.CenterPtY = 0.7!
        Me.CButtonMoveUp.FocalPoints.FocusPtX = 0.1!
        Me.CButtonMoveUp.FocalPoints.FocusPtY = 0.3!
        DesignerRectTracker54.IsActive = False
        DesignerRectTracker54.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker54.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonMoveUp.FocusPtTracker = DesignerRectTracker54
        Me.CButtonMoveUp.Image = Nothing
        Me.CButtonMoveUp.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonMoveUp.ImageIndex = 0
        Me.CButtonMoveUp.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonMoveUp.Location = New System.Drawing.Point(162, 12)
        Me.CButtonMoveUp.Name = "CButtonMoveUp"
        Me.CButtonMoveUp.Shape = CustomControlsLib.MyButton.eShape.TriangleUp
        Me.CButtonMoveUp.SideImage = Nothing
        Me.CButtonMoveUp.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonMoveUp.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButtonMoveUp.Size = New System.Drawing.Size(30, 40)
        Me.CButtonMoveUp.TabIndex = 15
        Me.CButtonMoveUp.Text = ""
        Me.CButtonMoveUp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonMoveUp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButtonMoveUp.TextMargin = New System.Windows.Forms.Padding(0)
        '
        'CButtonMoveRight
        '
        DesignerRectTracker55.IsActive = False
        DesignerRectTracker55.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker55.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonMoveRight.CenterPtTracker = DesignerRectTracker55
        CustomBlendItems28.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))}
        CustomBlendItems28.iPoint = New Single() {0.0!, 1.0!}
        Me.CButtonMoveRight.ColorFillBlend = CustomBlendItems28
        Me.CButtonMoveRight.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonMoveRight.Corners.All = CType(6, Short)
        Me.CButtonMoveRight.Corners.LowerLeft = CType(6, Short)
        Me.CButtonMoveRight.Corners.LowerRight = CType(6, Short)
        Me.CButtonMoveRight.Corners.UpperLeft = CType(6, Short)
        Me.CButtonMoveRight.Corners.UpperRight = CType(6, Short)
        Me.CButtonMoveRight.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.CButtonMoveRight.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButtonMoveRight.FocalPoints.CenterPtX = 0.2!
        Me.CButtonMoveRight.FocalPoints.CenterPtY = 0.5!
        Me.CButtonMoveRight.FocalPoints.FocusPtX = 0.1!
        Me.CButtonMoveRight.FocalPoints.FocusPtY = 0.3!
        DesignerRectTracker56.IsActive = False
        DesignerRectTracker56.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker56.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonMoveRight.FocusPtTracker = DesignerRectTracker56
        Me.CButtonMoveRight.Image = Nothing
        Me.CButtonMoveRight.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonMoveRight.ImageIndex = 0
        Me.CButtonMoveRight.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonMoveRight.Location = New System.Drawing.Point(196, 54)
        Me.CButtonMoveRight.Name = "CButtonMoveRight"
        Me.CButtonMoveRight.Shape = CustomControlsLib.MyButton.eShape.TriangleRight
        Me.CButtonMoveRight.SideImage = Nothing
        Me.CButtonMoveRight.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonMoveRight.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButtonMoveRight.Size = New System.Drawing.Size(49, 30)
        Me.CButtonMoveRight.TabIndex = 15
        Me.CButtonMoveRight.Text = ""
        Me.CButtonMoveRight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonMoveRight.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButtonMoveRight.TextMargin = New System.Windows.Forms.Padding(0)
        '
        'CButtonMoveLeft
        '
        DesignerRectTracker57.IsActive = False
        DesignerRectTracker57.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker57.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonMoveLeft.CenterPtTracker = DesignerRectTracker57
        CustomBlendItems29.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))}
        CustomBlendItems29.iPoint = New Single() {0.0!, 1.0!}
        Me.CButtonMoveLeft.ColorFillBlend = CustomBlendItems29
        Me.CButtonMoveLeft.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButtonMoveLeft.Corners.All = CType(6, Short)
        Me.CButtonMoveLeft.Corners.LowerLeft = CType(6, Short)
        Me.CButtonMoveLeft.Corners.LowerRight = CType(6, Short)
        Me.CButtonMoveLeft.Corners.UpperLeft = CType(6, Short)
        Me.CButtonMoveLeft.Corners.UpperRight = CType(6, Short)
        Me.CButtonMoveLeft.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
        Me.CButtonMoveLeft.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButtonMoveLeft.FocalPoints.CenterPtX = 0.7!
        Me.CButtonMoveLeft.FocalPoints.CenterPtY = 0.5!
        Me.CButtonMoveLeft.FocalPoints.FocusPtX = 0.3!
        Me.CButtonMoveLeft.FocalPoints.FocusPtY = 0.1!
        DesignerRectTracker58.IsActive = False
        DesignerRectTracker58.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker58.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButtonMoveLeft.FocusPtTracker = DesignerRectTracker58
        Me.CButtonMoveLeft.Image = Nothing
        Me.CButtonMoveLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonMoveLeft.ImageIndex = 0
        Me.CButtonMoveLeft.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButtonMoveLeft.Location = New System.Drawing.Point(110, 54)
        Me.CButtonMoveLeft.Name = "CButtonMoveLeft"
        Me.CButtonMoveLeft.Shape = CustomControlsLib.MyButton.eShape.TriangleLeft
        Me.CButtonMoveLeft.SideImage = Nothing
        Me.CButtonMoveLeft.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButtonMoveLeft.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButtonMoveLeft.Size = New System.Drawing.Size(49, 30)
        Me.CButtonMoveLeft.TabIndex = 15
        Me.CButtonMoveLeft.Text = ""
        Me.CButtonMoveLeft.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButtonMoveLeft.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButtonMoveLeft.TextMargin = New System.Windows.Forms.Padding(0)
        '
        'CButton10
        '
        Me.CButton10.BorderColor = System.Drawing.Color.MediumSlateBlue
        DesignerRectTracker59.IsActive = False
        DesignerRectTracker59.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker59.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton10.CenterPtTracker = DesignerRectTracker59
        CustomBlendItems30.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(239, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(234, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(225, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        CustomBlendItems30.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4377224!, 1.0!}
        Me.CButton10.ColorFillBlend = CustomBlendItems30
        Me.CButton10.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButton10.Corners.All = CType(15, Short)
        Me.CButton10.Corners.LowerLeft = CType(15, Short)
        Me.CButton10.Corners.LowerRight = CType(15, Short)
        Me.CButton10.Corners.UpperLeft = CType(15, Short)
        Me.CButton10.Corners.UpperRight = CType(15, Short)
        Me.CButton10.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButton10.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButton10.FocalPoints.CenterPtX = 0.7410714!
        Me.CButton10.FocalPoints.CenterPtY = 1.0!
        Me.CButton10.FocalPoints.FocusPtX = 1.0!
        Me.CButton10.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker60.IsActive = False
        DesignerRectTracker60.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker60.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton10.FocusPtTracker = DesignerRectTracker60
        Me.CButton10.Font = New System.Drawing.Font("Comic Sans MS", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton10.ForeColor = System.Drawing.Color.Gold
        Me.CButton10.Image = Nothing
        Me.CButton10.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton10.ImageIndex = 0
        Me.CButton10.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButton10.Location = New System.Drawing.Point(18, 45)
        Me.CButton10.Name = "CButton10"
        Me.CButton10.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButton10.SideImage = Nothing
        Me.CButton10.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButton10.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButton10.Size = New System.Drawing.Size(112, 33)
        Me.CButton10.TabIndex = 12
        Me.CButton10.Text = "Open"
        Me.CButton10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton10.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButton10.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButton10.TextShadow = System.Drawing.Color.Black
        Me.CButton10.TextShadowShow = True
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.Color.MediumBlue
        Me.GroupBox8.Controls.Add(Me.CButton13)
        Me.GroupBox8.Controls.Add(Me.CButton12)
        Me.GroupBox8.Controls.Add(Me.CButton11)
        Me.GroupBox8.Controls.Add(Me.CButton10)
        Me.GroupBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.ForeColor = System.Drawing.Color.Gold
        Me.GroupBox8.Location = New System.Drawing.Point(594, 35)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(293, 245)
        Me.GroupBox8.TabIndex = 13
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "GroupBox8"
        '
        'CButton11
        '
        Me.CButton11.BorderColor = System.Drawing.Color.MediumSlateBlue
        DesignerRectTracker65.IsActive = False
        DesignerRectTracker65.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker65.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton11.CenterPtTracker = DesignerRectTracker65
        CustomBlendItems31.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(240, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(230, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(143, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(215, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(149, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(226, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(232, Byte), Integer))}
        CustomBlendItems31.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4341637!, 1.0!}
        Me.CButton11.ColorFillBlend = CustomBlendItems31
        Me.CButton11.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButton11.Corners.All = CType(15, Short)
        Me.CButton11.Corners.LowerLeft = CType(15, Short)
        Me.CButton11.Corners.LowerRight = CType(15, Short)
        Me.CButton11.Corners.UpperLeft = CType(15, Short)
        Me.CButton11.Corners.UpperRight = CType(15, Short)
        Me.CButton11.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButton11.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButton11.FocalPoints.CenterPtX = 0.7410714!
        Me.CButton11.FocalPoints.CenterPtY = 1.0!
        Me.CButton11.FocalPoints.FocusPtX = 1.0!
        Me.CButton11.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker66.IsActive = False
        DesignerRectTracker66.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker66.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton11.FocusPtTracker = DesignerRectTracker66
        Me.CButton11.Font = New System.Drawing.Font("Comic Sans MS", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton11.ForeColor = System.Drawing.Color.Gold
        Me.CButton11.Image = Nothing
        Me.CButton11.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton11.ImageIndex = 0
        Me.CButton11.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButton11.Location = New System.Drawing.Point(18, 186)
        Me.CButton11.Name = "CButton11"
        Me.CButton11.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButton11.SideImage = Nothing
        Me.CButton11.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButton11.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButton11.Size = New System.Drawing.Size(112, 33)
        Me.CButton11.TabIndex = 13
        Me.CButton11.Text = "Open"
        Me.CButton11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton11.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButton11.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButton11.TextShadow = System.Drawing.Color.Black
        Me.CButton11.TextShadowShow = True
        '
        'CButton12
        '
        Me.CButton12.BorderColor = System.Drawing.Color.DarkOrchid
        DesignerRectTracker63.IsActive = False
        DesignerRectTracker63.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker63.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton12.CenterPtTracker = DesignerRectTracker63
        CustomBlendItems32.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(239, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(234, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(225, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        CustomBlendItems32.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4377224!, 1.0!}
        Me.CButton12.ColorFillBlend = CustomBlendItems32
        Me.CButton12.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButton12.Corners.All = CType(15, Short)
        Me.CButton12.Corners.LowerLeft = CType(15, Short)
        Me.CButton12.Corners.LowerRight = CType(15, Short)
        Me.CButton12.Corners.UpperLeft = CType(15, Short)
        Me.CButton12.Corners.UpperRight = CType(15, Short)
        Me.CButton12.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButton12.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButton12.FocalPoints.CenterPtX = 0.7410714!
        Me.CButton12.FocalPoints.CenterPtY = 1.0!
        Me.CButton12.FocalPoints.FocusPtX = 1.0!
        Me.CButton12.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker64.IsActive = False
        DesignerRectTracker64.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker64.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton12.FocusPtTracker = DesignerRectTracker64
        Me.CButton12.Font = New System.Drawing.Font("Comic Sans MS", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton12.ForeColor = System.Drawing.Color.Gold
        Me.CButton12.Image = Nothing
        Me.CButton12.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton12.ImageIndex = 0
        Me.CButton12.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButton12.Location = New System.Drawing.Point(18, 86)
        Me.CButton12.Name = "CButton12"
        Me.CButton12.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButton12.SideImage = Nothing
        Me.CButton12.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButton12.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButton12.Size = New System.Drawing.Size(112, 33)
        Me.CButton12.TabIndex = 14
        Me.CButton12.Text = "Open"
        Me.CButton12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton12.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButton12.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButton12.TextShadow = System.Drawing.Color.Black
        Me.CButton12.TextShadowShow = True
        '
        'CButton13
        '
        Me.CButton13.BorderColor = System.Drawing.Color.MediumSlateBlue
        DesignerRectTracker61.IsActive = False
        DesignerRectTracker61.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker61.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton13.CenterPtTracker = DesignerRectTracker61
        CustomBlendItems33.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(241, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(234, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(154, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(238, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(237, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(178, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        CustomBlendItems33.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4377224!, 1.0!}
        Me.CButton13.ColorFillBlend = CustomBlendItems33
        Me.CButton13.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButton13.Corners.All = CType(15, Short)
        Me.CButton13.Corners.LowerLeft = CType(15, Short)
        Me.CButton13.Corners.LowerRight = CType(15, Short)
        Me.CButton13.Corners.UpperLeft = CType(15, Short)
        Me.CButton13.Corners.UpperRight = CType(15, Short)
        Me.CButton13.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButton13.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButton13.FocalPoints.CenterPtX = 0.7410714!
        Me.CButton13.FocalPoints.CenterPtY = 1.0!
        Me.CButton13.FocalPoints.FocusPtX = 1.0!
        Me.CButton13.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker62.IsActive = False
        DesignerRectTracker62.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker62.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton13.FocusPtTracker = DesignerRectTracker62
        Me.CButton13.Font = New System.Drawing.Font("Comic Sans MS", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton13.ForeColor = System.Drawing.Color.Gold
        Me.CButton13.Image = Nothing
        Me.CButton13.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton13.ImageIndex = 0
        Me.CButton13.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButton13.Location = New System.Drawing.Point(166, 186)
        Me.CButton13.Name = "CButton13"
        Me.CButton13.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButton13.SideImage = Nothing
        Me.CButton13.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButton13.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButton13.Size = New System.Drawing.Size(112, 33)
        Me.CButton13.TabIndex = 15
        Me.CButton13.Text = "Open"
        Me.CButton13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton13.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButton13.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButton13.TextShadow = System.Drawing.Color.Black
        Me.CButton13.TextShadowShow = True
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GroupBox9.Controls.Add(Me.CButton16)
        Me.GroupBox9.Controls.Add(Me.CButton14)
        Me.GroupBox9.Controls.Add(Me.CButton15)
        Me.GroupBox9.Controls.Add(Me.CButton17)
        Me.GroupBox9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox9.ForeColor = System.Drawing.Color.Gold
        Me.GroupBox9.Location = New System.Drawing.Point(594, 304)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(293, 245)
        Me.GroupBox9.TabIndex = 14
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "GroupBox9"
        '
        'CButton14
        '
        Me.CButton14.BorderColor = System.Drawing.Color.MediumSlateBlue
        DesignerRectTracker69.IsActive = False
        DesignerRectTracker69.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker69.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton14.CenterPtTracker = DesignerRectTracker69
        CustomBlendItems34.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(241, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(234, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(154, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(238, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(237, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(178, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        CustomBlendItems34.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4377224!, 1.0!}
        Me.CButton14.ColorFillBlend = CustomBlendItems34
        Me.CButton14.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButton14.Corners.All = CType(15, Short)
        Me.CButton14.Corners.LowerLeft = CType(15, Short)
        Me.CButton14.Corners.LowerRight = CType(15, Short)
        Me.CButton14.Corners.UpperLeft = CType(15, Short)
        Me.CButton14.Corners.UpperRight = CType(15, Short)
        Me.CButton14.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButton14.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButton14.FocalPoints.CenterPtX = 0.7410714!
        Me.CButton14.FocalPoints.CenterPtY = 1.0!
        Me.CButton14.FocalPoints.FocusPtX = 1.0!
        Me.CButton14.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker70.IsActive = False
        DesignerRectTracker70.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker70.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton14.FocusPtTracker = DesignerRectTracker70
        Me.CButton14.Font = New System.Drawing.Font("Comic Sans MS", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton14.ForeColor = System.Drawing.Color.Gold
        Me.CButton14.Image = Nothing
        Me.CButton14.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton14.ImageIndex = 0
        Me.CButton14.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButton14.Location = New System.Drawing.Point(156, 195)
        Me.CButton14.Name = "CButton14"
        Me.CButton14.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButton14.SideImage = Nothing
        Me.CButton14.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButton14.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButton14.Size = New System.Drawing.Size(112, 33)
        Me.CButton14.TabIndex = 15
        Me.CButton14.Text = "OSX"
        Me.CButton14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton14.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButton14.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButton14.TextShadow = System.Drawing.Color.Black
        Me.CButton14.TextShadowShow = True
        '
        'CButton15
        '
        Me.CButton15.BorderColor = System.Drawing.Color.DarkOrchid
        DesignerRectTracker71.IsActive = False
        DesignerRectTracker71.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker71.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton15.CenterPtTracker = DesignerRectTracker71
        CustomBlendItems35.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(239, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(234, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(225, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        CustomBlendItems35.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4377224!, 1.0!}
        Me.CButton15.ColorFillBlend = CustomBlendItems35
        Me.CButton15.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButton15.Corners.All = CType(15, Short)
        Me.CButton15.Corners.LowerLeft = CType(15, Short)
        Me.CButton15.Corners.LowerRight = CType(15, Short)
        Me.CButton15.Corners.UpperLeft = CType(15, Short)
        Me.CButton15.Corners.UpperRight = CType(15, Short)
        Me.CButton15.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButton15.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButton15.FocalPoints.CenterPtX = 0.7410714!
        Me.CButton15.FocalPoints.CenterPtY = 1.0!
        Me.CButton15.FocalPoints.FocusPtX = 1.0!
        Me.CButton15.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker72.IsActive = False
        DesignerRectTracker72.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker72.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton15.FocusPtTracker = DesignerRectTracker72
        Me.CButton15.Font = New System.Drawing.Font("Comic Sans MS", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton15.ForeColor = System.Drawing.Color.Gold
        Me.CButton15.Image = Nothing
        Me.CButton15.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton15.ImageIndex = 0
        Me.CButton15.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButton15.Location = New System.Drawing.Point(18, 86)
        Me.CButton15.Name = "CButton15"
        Me.CButton15.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButton15.SideImage = Nothing
        Me.CButton15.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButton15.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButton15.Size = New System.Drawing.Size(112, 33)
        Me.CButton15.TabIndex = 14
        Me.CButton15.Text = "Open"
        Me.CButton15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton15.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButton15.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButton15.TextShadow = System.Drawing.Color.Black
        Me.CButton15.TextShadowShow = True
        '
        'CButton17
        '
        Me.CButton17.BorderColor = System.Drawing.Color.MediumSlateBlue
        DesignerRectTracker73.IsActive = False
        DesignerRectTracker73.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker73.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton17.CenterPtTracker = DesignerRectTracker73
        CustomBlendItems36.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(139, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(239, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(234, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(225, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        CustomBlendItems36.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4377224!, 1.0!}
        Me.CButton17.ColorFillBlend = CustomBlendItems36
        Me.CButton17.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButton17.Corners.All = CType(15, Short)
        Me.CButton17.Corners.LowerLeft = CType(15, Short)
        Me.CButton17.Corners.LowerRight = CType(15, Short)
        Me.CButton17.Corners.UpperLeft = CType(15, Short)
        Me.CButton17.Corners.UpperRight = CType(15, Short)
        Me.CButton17.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButton17.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButton17.FocalPoints.CenterPtX = 0.7410714!
        Me.CButton17.FocalPoints.CenterPtY = 1.0!
        Me.CButton17.FocalPoints.FocusPtX = 1.0!
        Me.CButton17.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker74.IsActive = False
        DesignerRectTracker74.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker74.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton17.FocusPtTracker = DesignerRectTracker74
        Me.CButton17.Font = New System.Drawing.Font("Comic Sans MS", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton17.ForeColor = System.Drawing.Color.Gold
        Me.CButton17.Image = Nothing
        Me.CButton17.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton17.ImageIndex = 0
        Me.CButton17.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButton17.Location = New System.Drawing.Point(18, 45)
        Me.CButton17.Name = "CButton17"
        Me.CButton17.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButton17.SideImage = Nothing
        Me.CButton17.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButton17.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButton17.Size = New System.Drawing.Size(112, 33)
        Me.CButton17.TabIndex = 12
        Me.CButton17.Text = "Open"
        Me.CButton17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton17.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButton17.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButton17.TextShadow = System.Drawing.Color.Black
        Me.CButton17.TextShadowShow = True
        '
        'CButton16
        '
        Me.CButton16.BorderColor = System.Drawing.Color.MediumSlateBlue
        DesignerRectTracker67.IsActive = False
        DesignerRectTracker67.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker67.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton16.CenterPtTracker = DesignerRectTracker67
        CustomBlendItems37.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(240, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(230, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(143, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(215, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(149, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(226, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(232, Byte), Integer))}
        CustomBlendItems37.iPoint = New Single() {0.0!, 0.1326165!, 0.3843416!, 0.4341637!, 1.0!}
        Me.CButton16.ColorFillBlend = CustomBlendItems37
        Me.CButton16.ColorFillSolid = System.Drawing.SystemColors.Control
        Me.CButton16.Corners.All = CType(15, Short)
        Me.CButton16.Corners.LowerLeft = CType(15, Short)
        Me.CButton16.Corners.LowerRight = CType(15, Short)
        Me.CButton16.Corners.UpperLeft = CType(15, Short)
        Me.CButton16.Corners.UpperRight = CType(15, Short)
        Me.CButton16.FillType = CustomControlsLib.MyButton.eFillType.Blend
        Me.CButton16.FillTypeLinear = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.CButton16.FocalPoints.CenterPtX = 0.7410714!
        Me.CButton16.FocalPoints.CenterPtY = 1.0!
        Me.CButton16.FocalPoints.FocusPtX = 1.0!
        Me.CButton16.FocalPoints.FocusPtY = 0.1176471!
        DesignerRectTracker68.IsActive = False
        DesignerRectTracker68.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker68.TrackerRectangle"), System.Drawing.RectangleF)
        Me.CButton16.FocusPtTracker = DesignerRectTracker68
        Me.CButton16.Font = New System.Drawing.Font("Comic Sans MS", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CButton16.ForeColor = System.Drawing.Color.Gold
        Me.CButton16.Image = Nothing
        Me.CButton16.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton16.ImageIndex = 0
        Me.CButton16.ImageSize = New System.Drawing.Size(16, 16)
        Me.CButton16.Location = New System.Drawing.Point(18, 195)
        Me.CButton16.Name = "CButton16"
        Me.CButton16.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
        Me.CButton16.SideImage = Nothing
        Me.CButton16.SideImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CButton16.SideImageSize = New System.Drawing.Size(48, 48)
        Me.CButton16.Size = New System.Drawing.Size(112, 33)
        Me.CButton16.TabIndex = 16
        Me.CButton16.Text = "Aqua"
        Me.CButton16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CButton16.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.CButton16.TextMargin = New System.Windows.Forms.Padding(0)
        Me.CButton16.TextShadow = System.Drawing.Color.Black
        Me.CButton16.TextShadowShow = True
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
        Me.Text = "CButton Examples"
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
