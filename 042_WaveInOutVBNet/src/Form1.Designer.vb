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
		Me.components = New System.ComponentModel.Container
		Dim DesignerRectTracker1 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
		Dim CBlendItems1 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
		Dim CBlendItems2 As CustomControlsLib.cBlendItems = New CustomControlsLib.cBlendItems
		Dim DesignerRectTracker2 As CustomControlsLib.DesignerRectTracker = New CustomControlsLib.DesignerRectTracker
		Me.tk_Position = New System.Windows.Forms.TrackBar
		Me.chk_RecPlay = New System.Windows.Forms.CheckBox
		Me.chk_SineWave = New System.Windows.Forms.CheckBox
		Me.Label_Time = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label_Samples = New System.Windows.Forms.Label
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.pBox1 = New System.Windows.Forms.PictureBox
		Me.tk_VolumeUP = New System.Windows.Forms.TrackBar
		Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
		Me.chk_Looping = New System.Windows.Forms.CheckBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.GroupBox4 = New System.Windows.Forms.GroupBox
		Me.chk_Random = New System.Windows.Forms.CheckBox
		Me.cmb_WaveFiles = New CustomControlsLib.MyComboBox
		Me.chk_Play = New CustomControlsLib.MyButton
		Me.txt_Margin = New CustomControlsLib.MyTextBox
		Me.txt_MaxSpeedDW = New CustomControlsLib.MyTextBox
		Me.txt_ResponseSpeed = New CustomControlsLib.MyTextBox
		Me.txt_MaxSpeedUP = New CustomControlsLib.MyTextBox
		Me.chk_Change = New System.Windows.Forms.CheckBox
		Me.chk_Follow = New System.Windows.Forms.CheckBox
		Me.Label22 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.chk_Stereo = New System.Windows.Forms.CheckBox
		Me.Label14 = New System.Windows.Forms.Label
		Me.GroupBox5 = New System.Windows.Forms.GroupBox
		Me.lbl_Pan2 = New System.Windows.Forms.Label
		Me.txt_OutDevice = New CustomControlsLib.MyTextBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.tk_VolumeDW = New System.Windows.Forms.TrackBar
		Me.Label5 = New System.Windows.Forms.Label
		Me.tk_Pan = New System.Windows.Forms.TrackBar
		Me.lbl_Pan1 = New System.Windows.Forms.Label
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.txt_SlotChange = New CustomControlsLib.MyTextBox
		Me.Label9 = New System.Windows.Forms.Label
		Me.txt_SlotOut = New CustomControlsLib.MyTextBox
		Me.Label8 = New System.Windows.Forms.Label
		Me.txt_SlotIn = New CustomControlsLib.MyTextBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		CType(Me.tk_Position, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.pBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.tk_VolumeUP, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox4.SuspendLayout()
		Me.GroupBox5.SuspendLayout()
		CType(Me.tk_VolumeDW, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.tk_Pan, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.SuspendLayout()
		'
		'tk_Position
		'
		Me.tk_Position.AutoSize = False
		Me.tk_Position.Location = New System.Drawing.Point(8, 10)
		Me.tk_Position.Maximum = 10000
		Me.tk_Position.Name = "tk_Position"
		Me.tk_Position.Orientation = System.Windows.Forms.Orientation.Vertical
		Me.tk_Position.Size = New System.Drawing.Size(44, 147)
		Me.tk_Position.TabIndex = 5
		Me.tk_Position.TickFrequency = 1000
		Me.tk_Position.TickStyle = System.Windows.Forms.TickStyle.Both
		Me.tk_Position.Value = 1000
		'
		'chk_RecPlay
		'
		Me.chk_RecPlay.Appearance = System.Windows.Forms.Appearance.Button
		Me.chk_RecPlay.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
		Me.chk_RecPlay.Location = New System.Drawing.Point(499, 180)
		Me.chk_RecPlay.Name = "chk_RecPlay"
		Me.chk_RecPlay.Size = New System.Drawing.Size(116, 29)
		Me.chk_RecPlay.TabIndex = 7
		Me.chk_RecPlay.Text = "Record + Play"
		Me.chk_RecPlay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.chk_RecPlay.UseVisualStyleBackColor = True
		'
		'chk_SineWave
		'
		Me.chk_SineWave.Appearance = System.Windows.Forms.Appearance.Button
		Me.chk_SineWave.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
		Me.chk_SineWave.Location = New System.Drawing.Point(499, 215)
		Me.chk_SineWave.Name = "chk_SineWave"
		Me.chk_SineWave.Size = New System.Drawing.Size(116, 29)
		Me.chk_SineWave.TabIndex = 8
		Me.chk_SineWave.Text = "Sine Wave"
		Me.chk_SineWave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.chk_SineWave.UseVisualStyleBackColor = True
		'
		'Label_Time
		'
		Me.Label_Time.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label_Time.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label_Time.Location = New System.Drawing.Point(622, 57)
		Me.Label_Time.Name = "Label_Time"
		Me.Label_Time.Size = New System.Drawing.Size(46, 17)
		Me.Label_Time.TabIndex = 9
		Me.Label_Time.Text = "Label1"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.Location = New System.Drawing.Point(496, 57)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(125, 13)
		Me.Label2.TabIndex = 10
		Me.Label2.Text = "Buffer fill time ( uS )"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(496, 37)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(121, 13)
		Me.Label3.TabIndex = 12
		Me.Label3.Text = "Buffer size ( bytes )"
		'
		'Label_Samples
		'
		Me.Label_Samples.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label_Samples.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label_Samples.Location = New System.Drawing.Point(622, 36)
		Me.Label_Samples.Name = "Label_Samples"
		Me.Label_Samples.Size = New System.Drawing.Size(46, 17)
		Me.Label_Samples.TabIndex = 11
		Me.Label_Samples.Text = "Label4"
		'
		'Timer1
		'
		'
		'pBox1
		'
		Me.pBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.pBox1.Location = New System.Drawing.Point(79, 21)
		Me.pBox1.Name = "pBox1"
		Me.pBox1.Size = New System.Drawing.Size(18, 126)
		Me.pBox1.TabIndex = 14
		Me.pBox1.TabStop = False
		'
		'tk_VolumeUP
		'
		Me.tk_VolumeUP.AutoSize = False
		Me.tk_VolumeUP.Location = New System.Drawing.Point(18, 120)
		Me.tk_VolumeUP.Maximum = 10000
		Me.tk_VolumeUP.Name = "tk_VolumeUP"
		Me.tk_VolumeUP.Orientation = System.Windows.Forms.Orientation.Vertical
		Me.tk_VolumeUP.Size = New System.Drawing.Size(48, 103)
		Me.tk_VolumeUP.TabIndex = 15
		Me.tk_VolumeUP.TickFrequency = 1000
		Me.tk_VolumeUP.TickStyle = System.Windows.Forms.TickStyle.Both
		Me.tk_VolumeUP.Value = 10000
		'
		'Timer2
		'
		'
		'chk_Looping
		'
		Me.chk_Looping.AutoSize = True
		Me.chk_Looping.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chk_Looping.Location = New System.Drawing.Point(91, 121)
		Me.chk_Looping.Name = "chk_Looping"
		Me.chk_Looping.Size = New System.Drawing.Size(63, 17)
		Me.chk_Looping.TabIndex = 16
		Me.chk_Looping.Text = "Looping"
		Me.chk_Looping.UseVisualStyleBackColor = True
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(17, 223)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(41, 13)
		Me.Label1.TabIndex = 17
		Me.Label1.Text = "Vol. UP"
		'
		'GroupBox4
		'
		Me.GroupBox4.BackColor = System.Drawing.Color.LightGoldenrodYellow
		Me.GroupBox4.Controls.Add(Me.chk_Random)
		Me.GroupBox4.Controls.Add(Me.cmb_WaveFiles)
		Me.GroupBox4.Controls.Add(Me.chk_Play)
		Me.GroupBox4.Controls.Add(Me.txt_Margin)
		Me.GroupBox4.Controls.Add(Me.txt_MaxSpeedDW)
		Me.GroupBox4.Controls.Add(Me.txt_ResponseSpeed)
		Me.GroupBox4.Controls.Add(Me.txt_MaxSpeedUP)
		Me.GroupBox4.Controls.Add(Me.chk_Change)
		Me.GroupBox4.Controls.Add(Me.chk_Follow)
		Me.GroupBox4.Controls.Add(Me.Label22)
		Me.GroupBox4.Controls.Add(Me.chk_Looping)
		Me.GroupBox4.Controls.Add(Me.Label4)
		Me.GroupBox4.Controls.Add(Me.Label11)
		Me.GroupBox4.Controls.Add(Me.Label12)
		Me.GroupBox4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox4.Location = New System.Drawing.Point(127, 6)
		Me.GroupBox4.Name = "GroupBox4"
		Me.GroupBox4.Size = New System.Drawing.Size(168, 247)
		Me.GroupBox4.TabIndex = 148
		Me.GroupBox4.TabStop = False
		Me.GroupBox4.Text = "Controls"
		'
		'chk_Random
		'
		Me.chk_Random.AutoSize = True
		Me.chk_Random.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chk_Random.Location = New System.Drawing.Point(91, 148)
		Me.chk_Random.Name = "chk_Random"
		Me.chk_Random.Size = New System.Drawing.Size(65, 17)
		Me.chk_Random.TabIndex = 175
		Me.chk_Random.Text = "Random"
		Me.chk_Random.UseVisualStyleBackColor = True
		'
		'cmb_WaveFiles
		'
		Me.cmb_WaveFiles.ArrowButtonColor = System.Drawing.Color.Transparent
		Me.cmb_WaveFiles.ArrowColor = System.Drawing.Color.Transparent
		Me.cmb_WaveFiles.BackColor = System.Drawing.Color.MintCream
		Me.cmb_WaveFiles.BackColor_Focused = System.Drawing.Color.MintCream
		Me.cmb_WaveFiles.BackColor_Over = System.Drawing.Color.Moccasin
		Me.cmb_WaveFiles.BorderColor = System.Drawing.Color.PowderBlue
		Me.cmb_WaveFiles.BorderSize = 1
		Me.cmb_WaveFiles.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.cmb_WaveFiles.DropDown_BackColor = System.Drawing.Color.AliceBlue
		Me.cmb_WaveFiles.DropDown_BackSelected = System.Drawing.Color.LightBlue
		Me.cmb_WaveFiles.DropDown_BorderColor = System.Drawing.Color.Gainsboro
		Me.cmb_WaveFiles.DropDown_ForeColor = System.Drawing.Color.Black
		Me.cmb_WaveFiles.DropDown_ForeSelected = System.Drawing.Color.Black
		Me.cmb_WaveFiles.DropDownHeight = 400
		Me.cmb_WaveFiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_WaveFiles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmb_WaveFiles.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmb_WaveFiles.ForeColor = System.Drawing.Color.Black
		Me.cmb_WaveFiles.IntegralHeight = False
		Me.cmb_WaveFiles.Location = New System.Drawing.Point(15, 179)
		Me.cmb_WaveFiles.Name = "cmb_WaveFiles"
		Me.cmb_WaveFiles.ShadowColor = System.Drawing.Color.Transparent
		Me.cmb_WaveFiles.Size = New System.Drawing.Size(141, 23)
		Me.cmb_WaveFiles.TabIndex = 174
		'
		'chk_Play
		'
		Me.chk_Play.BorderColor = System.Drawing.Color.DimGray
		DesignerRectTracker1.IsActive = False
		DesignerRectTracker1.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker1.TrackerRectangle"), System.Drawing.RectangleF)
		Me.chk_Play.CenterPtTracker = DesignerRectTracker1
		Me.chk_Play.CheckButton = True
		CBlendItems1.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer))}
		CBlendItems1.iPoint = New Single() {0.0!, 0.5017921!, 1.0!}
		Me.chk_Play.ColorFillBlend = CBlendItems1
		CBlendItems2.iColor = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))}
		CBlendItems2.iPoint = New Single() {0.0!, 0.3309608!, 1.0!}
		Me.chk_Play.ColorFillBlendChecked = CBlendItems2
		Me.chk_Play.ColorFillSolid = System.Drawing.SystemColors.Control
		Me.chk_Play.ColorFillSolidChecked = System.Drawing.SystemColors.Control
		Me.chk_Play.Corners.All = CType(6, Short)
		Me.chk_Play.Corners.LowerLeft = CType(6, Short)
		Me.chk_Play.Corners.LowerRight = CType(6, Short)
		Me.chk_Play.Corners.UpperLeft = CType(6, Short)
		Me.chk_Play.Corners.UpperRight = CType(6, Short)
		Me.chk_Play.DimFactorOver = 30
		Me.chk_Play.FillType = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
		Me.chk_Play.FillTypeChecked = CustomControlsLib.MyButton.eFillType.BlendFromCenterPt
		Me.chk_Play.FocalPoints.CenterPtX = 1.0!
		Me.chk_Play.FocalPoints.CenterPtY = 1.0!
		Me.chk_Play.FocalPoints.FocusPtX = 0.0!
		Me.chk_Play.FocalPoints.FocusPtY = 0.0!
		Me.chk_Play.FocalPointsChecked.CenterPtX = 0.5!
		Me.chk_Play.FocalPointsChecked.CenterPtY = 0.5!
		Me.chk_Play.FocalPointsChecked.FocusPtX = 0.0!
		Me.chk_Play.FocalPointsChecked.FocusPtY = 0.0!
		DesignerRectTracker2.IsActive = False
		DesignerRectTracker2.TrackerRectangle = CType(resources.GetObject("DesignerRectTracker2.TrackerRectangle"), System.Drawing.RectangleF)
		Me.chk_Play.FocusPtTracker = DesignerRectTracker2
		Me.chk_Play.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chk_Play.Image = Nothing
		Me.chk_Play.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.chk_Play.ImageIndex = 0
		Me.chk_Play.ImageSize = New System.Drawing.Size(16, 16)
		Me.chk_Play.Location = New System.Drawing.Point(15, 211)
		Me.chk_Play.Name = "chk_Play"
		Me.chk_Play.Shape = CustomControlsLib.MyButton.eShape.RoundedRect
		Me.chk_Play.SideImage = Nothing
		Me.chk_Play.SideImageAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.chk_Play.SideImageSize = New System.Drawing.Size(32, 32)
		Me.chk_Play.Size = New System.Drawing.Size(141, 26)
		Me.chk_Play.TabIndex = 159
		Me.chk_Play.Text = "Play"
		Me.chk_Play.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.chk_Play.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.chk_Play.TextMargin = New System.Windows.Forms.Padding(0)
		Me.chk_Play.TextShadow = System.Drawing.Color.Transparent
		'
		'txt_Margin
		'
		Me.txt_Margin.ArrowsIncrement = 1
		Me.txt_Margin.BackColor = System.Drawing.Color.MintCream
		Me.txt_Margin.BackColor_Over = System.Drawing.Color.Moccasin
		Me.txt_Margin.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txt_Margin.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_Margin.ForeColor = System.Drawing.Color.Black
		Me.txt_Margin.Increment = 0.1
		Me.txt_Margin.Location = New System.Drawing.Point(110, 46)
		Me.txt_Margin.MaxValue = 50
		Me.txt_Margin.MinValue = 0
		Me.txt_Margin.Name = "txt_Margin"
		Me.txt_Margin.NumericValue = 20
		Me.txt_Margin.NumericValueInteger = 20
		Me.txt_Margin.RectangleColor = System.Drawing.Color.PowderBlue
		Me.txt_Margin.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
		Me.txt_Margin.RoundingStep = 0
		Me.txt_Margin.ShadowColor = System.Drawing.Color.LightGray
		Me.txt_Margin.Size = New System.Drawing.Size(46, 16)
		Me.txt_Margin.TabIndex = 120
		Me.txt_Margin.Text = "20"
		Me.txt_Margin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txt_MaxSpeedDW
		'
		Me.txt_MaxSpeedDW.ArrowsIncrement = 0.1
		Me.txt_MaxSpeedDW.BackColor = System.Drawing.Color.MintCream
		Me.txt_MaxSpeedDW.BackColor_Over = System.Drawing.Color.Moccasin
		Me.txt_MaxSpeedDW.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txt_MaxSpeedDW.Decimals = 2
		Me.txt_MaxSpeedDW.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_MaxSpeedDW.ForeColor = System.Drawing.Color.Black
		Me.txt_MaxSpeedDW.Increment = 0.01
		Me.txt_MaxSpeedDW.Location = New System.Drawing.Point(110, 88)
		Me.txt_MaxSpeedDW.MaxValue = 99
		Me.txt_MaxSpeedDW.MinValue = 0.01
		Me.txt_MaxSpeedDW.Name = "txt_MaxSpeedDW"
		Me.txt_MaxSpeedDW.NumericValue = 1
		Me.txt_MaxSpeedDW.NumericValueInteger = 1
		Me.txt_MaxSpeedDW.RectangleColor = System.Drawing.Color.PowderBlue
		Me.txt_MaxSpeedDW.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
		Me.txt_MaxSpeedDW.RoundingStep = 0
		Me.txt_MaxSpeedDW.ShadowColor = System.Drawing.Color.LightGray
		Me.txt_MaxSpeedDW.Size = New System.Drawing.Size(46, 16)
		Me.txt_MaxSpeedDW.TabIndex = 23
		Me.txt_MaxSpeedDW.Text = "1"
		Me.txt_MaxSpeedDW.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txt_ResponseSpeed
		'
		Me.txt_ResponseSpeed.ArrowsIncrement = 1
		Me.txt_ResponseSpeed.BackColor = System.Drawing.Color.MintCream
		Me.txt_ResponseSpeed.BackColor_Over = System.Drawing.Color.Moccasin
		Me.txt_ResponseSpeed.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txt_ResponseSpeed.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_ResponseSpeed.ForeColor = System.Drawing.Color.Black
		Me.txt_ResponseSpeed.Increment = 0.1
		Me.txt_ResponseSpeed.Location = New System.Drawing.Point(110, 25)
		Me.txt_ResponseSpeed.MaxValue = 100
		Me.txt_ResponseSpeed.MinValue = 1
		Me.txt_ResponseSpeed.Name = "txt_ResponseSpeed"
		Me.txt_ResponseSpeed.NumericValue = 5
		Me.txt_ResponseSpeed.NumericValueInteger = 5
		Me.txt_ResponseSpeed.RectangleColor = System.Drawing.Color.PowderBlue
		Me.txt_ResponseSpeed.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
		Me.txt_ResponseSpeed.RoundingStep = 0
		Me.txt_ResponseSpeed.ShadowColor = System.Drawing.Color.LightGray
		Me.txt_ResponseSpeed.Size = New System.Drawing.Size(46, 16)
		Me.txt_ResponseSpeed.TabIndex = 19
		Me.txt_ResponseSpeed.Text = "5"
		Me.txt_ResponseSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txt_MaxSpeedUP
		'
		Me.txt_MaxSpeedUP.ArrowsIncrement = 0.1
		Me.txt_MaxSpeedUP.BackColor = System.Drawing.Color.MintCream
		Me.txt_MaxSpeedUP.BackColor_Over = System.Drawing.Color.Moccasin
		Me.txt_MaxSpeedUP.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txt_MaxSpeedUP.Decimals = 2
		Me.txt_MaxSpeedUP.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_MaxSpeedUP.ForeColor = System.Drawing.Color.Black
		Me.txt_MaxSpeedUP.Increment = 0.01
		Me.txt_MaxSpeedUP.Location = New System.Drawing.Point(110, 67)
		Me.txt_MaxSpeedUP.MaxValue = 99
		Me.txt_MaxSpeedUP.MinValue = 0.01
		Me.txt_MaxSpeedUP.Name = "txt_MaxSpeedUP"
		Me.txt_MaxSpeedUP.NumericValue = 1
		Me.txt_MaxSpeedUP.NumericValueInteger = 1
		Me.txt_MaxSpeedUP.RectangleColor = System.Drawing.Color.PowderBlue
		Me.txt_MaxSpeedUP.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
		Me.txt_MaxSpeedUP.RoundingStep = 0
		Me.txt_MaxSpeedUP.ShadowColor = System.Drawing.Color.LightGray
		Me.txt_MaxSpeedUP.Size = New System.Drawing.Size(46, 16)
		Me.txt_MaxSpeedUP.TabIndex = 17
		Me.txt_MaxSpeedUP.Text = "1"
		Me.txt_MaxSpeedUP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'chk_Change
		'
		Me.chk_Change.AutoSize = True
		Me.chk_Change.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chk_Change.Location = New System.Drawing.Point(18, 148)
		Me.chk_Change.Name = "chk_Change"
		Me.chk_Change.Size = New System.Drawing.Size(63, 17)
		Me.chk_Change.TabIndex = 125
		Me.chk_Change.Text = "Change"
		Me.chk_Change.UseVisualStyleBackColor = True
		'
		'chk_Follow
		'
		Me.chk_Follow.AutoSize = True
		Me.chk_Follow.Checked = True
		Me.chk_Follow.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chk_Follow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chk_Follow.Location = New System.Drawing.Point(18, 121)
		Me.chk_Follow.Name = "chk_Follow"
		Me.chk_Follow.Size = New System.Drawing.Size(56, 17)
		Me.chk_Follow.TabIndex = 122
		Me.chk_Follow.Text = "Follow"
		Me.chk_Follow.UseVisualStyleBackColor = True
		'
		'Label22
		'
		Me.Label22.AutoSize = True
		Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label22.Location = New System.Drawing.Point(13, 48)
		Me.Label22.Name = "Label22"
		Me.Label22.Size = New System.Drawing.Size(83, 13)
		Me.Label22.TabIndex = 121
		Me.Label22.Text = "Margin           %"
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.Location = New System.Drawing.Point(13, 89)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(88, 13)
		Me.Label4.TabIndex = 24
		Me.Label4.Text = "Max speed    DW"
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.Location = New System.Drawing.Point(13, 27)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(86, 13)
		Me.Label11.TabIndex = 20
		Me.Label11.Text = "Response speed"
		'
		'Label12
		'
		Me.Label12.AutoSize = True
		Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.Location = New System.Drawing.Point(13, 68)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(87, 13)
		Me.Label12.TabIndex = 18
		Me.Label12.Text = "Max speed     UP"
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.DarkGray
		Me.Panel1.Location = New System.Drawing.Point(55, 83)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(12, 2)
		Me.Panel1.TabIndex = 123
		'
		'chk_Stereo
		'
		Me.chk_Stereo.AutoSize = True
		Me.chk_Stereo.Enabled = False
		Me.chk_Stereo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chk_Stereo.Location = New System.Drawing.Point(38, 56)
		Me.chk_Stereo.Name = "chk_Stereo"
		Me.chk_Stereo.Size = New System.Drawing.Size(58, 17)
		Me.chk_Stereo.TabIndex = 124
		Me.chk_Stereo.Text = "Stereo"
		Me.chk_Stereo.UseVisualStyleBackColor = True
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.Color.MintCream
		Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label14.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.Location = New System.Drawing.Point(499, 93)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(169, 62)
		Me.Label14.TabIndex = 13
		Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'GroupBox5
		'
		Me.GroupBox5.BackColor = System.Drawing.Color.LightGoldenrodYellow
		Me.GroupBox5.Controls.Add(Me.lbl_Pan2)
		Me.GroupBox5.Controls.Add(Me.txt_OutDevice)
		Me.GroupBox5.Controls.Add(Me.Label6)
		Me.GroupBox5.Controls.Add(Me.tk_VolumeDW)
		Me.GroupBox5.Controls.Add(Me.chk_Stereo)
		Me.GroupBox5.Controls.Add(Me.Label5)
		Me.GroupBox5.Controls.Add(Me.Label1)
		Me.GroupBox5.Controls.Add(Me.tk_Pan)
		Me.GroupBox5.Controls.Add(Me.tk_VolumeUP)
		Me.GroupBox5.Controls.Add(Me.lbl_Pan1)
		Me.GroupBox5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox5.Location = New System.Drawing.Point(301, 6)
		Me.GroupBox5.Name = "GroupBox5"
		Me.GroupBox5.Size = New System.Drawing.Size(133, 247)
		Me.GroupBox5.TabIndex = 149
		Me.GroupBox5.TabStop = False
		Me.GroupBox5.Text = "Audio out"
		'
		'lbl_Pan2
		'
		Me.lbl_Pan2.AutoSize = True
		Me.lbl_Pan2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Pan2.Location = New System.Drawing.Point(111, 89)
		Me.lbl_Pan2.Name = "lbl_Pan2"
		Me.lbl_Pan2.Size = New System.Drawing.Size(14, 13)
		Me.lbl_Pan2.TabIndex = 20
		Me.lbl_Pan2.Text = "R"
		'
		'txt_OutDevice
		'
		Me.txt_OutDevice.ArrowsIncrement = 1
		Me.txt_OutDevice.BackColor = System.Drawing.Color.MintCream
		Me.txt_OutDevice.BackColor_Over = System.Drawing.Color.Moccasin
		Me.txt_OutDevice.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txt_OutDevice.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_OutDevice.ForeColor = System.Drawing.Color.Black
		Me.txt_OutDevice.Increment = 0.2
		Me.txt_OutDevice.Location = New System.Drawing.Point(80, 26)
		Me.txt_OutDevice.MaxValue = 999
		Me.txt_OutDevice.MinValue = -1
		Me.txt_OutDevice.Name = "txt_OutDevice"
		Me.txt_OutDevice.NumericValue = -1
		Me.txt_OutDevice.NumericValueInteger = -1
		Me.txt_OutDevice.RectangleColor = System.Drawing.Color.PowderBlue
		Me.txt_OutDevice.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
		Me.txt_OutDevice.RoundingStep = 0
		Me.txt_OutDevice.ShadowColor = System.Drawing.Color.LightGray
		Me.txt_OutDevice.Size = New System.Drawing.Size(42, 16)
		Me.txt_OutDevice.TabIndex = 125
		Me.txt_OutDevice.Text = "-1"
		Me.txt_OutDevice.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.Location = New System.Drawing.Point(13, 27)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(63, 13)
		Me.Label6.TabIndex = 126
		Me.Label6.Text = "Out. device"
		'
		'tk_VolumeDW
		'
		Me.tk_VolumeDW.AutoSize = False
		Me.tk_VolumeDW.Location = New System.Drawing.Point(74, 120)
		Me.tk_VolumeDW.Maximum = 10000
		Me.tk_VolumeDW.Name = "tk_VolumeDW"
		Me.tk_VolumeDW.Orientation = System.Windows.Forms.Orientation.Vertical
		Me.tk_VolumeDW.Size = New System.Drawing.Size(48, 103)
		Me.tk_VolumeDW.TabIndex = 21
		Me.tk_VolumeDW.TickFrequency = 1000
		Me.tk_VolumeDW.TickStyle = System.Windows.Forms.TickStyle.Both
		Me.tk_VolumeDW.Value = 10000
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.Location = New System.Drawing.Point(73, 223)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(45, 13)
		Me.Label5.TabIndex = 22
		Me.Label5.Text = "Vol. DW"
		'
		'tk_Pan
		'
		Me.tk_Pan.AutoSize = False
		Me.tk_Pan.Location = New System.Drawing.Point(21, 85)
		Me.tk_Pan.Maximum = 10000
		Me.tk_Pan.Name = "tk_Pan"
		Me.tk_Pan.Size = New System.Drawing.Size(95, 35)
		Me.tk_Pan.TabIndex = 18
		Me.tk_Pan.TickFrequency = 2500
		Me.tk_Pan.Value = 5000
		'
		'lbl_Pan1
		'
		Me.lbl_Pan1.AutoSize = True
		Me.lbl_Pan1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Pan1.Location = New System.Drawing.Point(13, 89)
		Me.lbl_Pan1.Name = "lbl_Pan1"
		Me.lbl_Pan1.Size = New System.Drawing.Size(12, 13)
		Me.lbl_Pan1.TabIndex = 19
		Me.lbl_Pan1.Text = "L"
		'
		'GroupBox1
		'
		Me.GroupBox1.BackColor = System.Drawing.Color.LightGoldenrodYellow
		Me.GroupBox1.Controls.Add(Me.txt_SlotChange)
		Me.GroupBox1.Controls.Add(Me.Label9)
		Me.GroupBox1.Controls.Add(Me.txt_SlotOut)
		Me.GroupBox1.Controls.Add(Me.Label8)
		Me.GroupBox1.Controls.Add(Me.txt_SlotIn)
		Me.GroupBox1.Controls.Add(Me.Label7)
		Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox1.Location = New System.Drawing.Point(7, 6)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(114, 87)
		Me.GroupBox1.TabIndex = 150
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Slots"
		'
		'txt_SlotChange
		'
		Me.txt_SlotChange.ArrowsIncrement = 1
		Me.txt_SlotChange.BackColor = System.Drawing.Color.MintCream
		Me.txt_SlotChange.BackColor_Over = System.Drawing.Color.Moccasin
		Me.txt_SlotChange.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txt_SlotChange.Enabled = False
		Me.txt_SlotChange.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_SlotChange.ForeColor = System.Drawing.Color.Black
		Me.txt_SlotChange.Increment = 0.2
		Me.txt_SlotChange.Location = New System.Drawing.Point(62, 61)
		Me.txt_SlotChange.MaxValue = 999
		Me.txt_SlotChange.MinValue = -1
		Me.txt_SlotChange.Name = "txt_SlotChange"
		Me.txt_SlotChange.NumericValue = -1
		Me.txt_SlotChange.NumericValueInteger = -1
		Me.txt_SlotChange.RectangleColor = System.Drawing.Color.PowderBlue
		Me.txt_SlotChange.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
		Me.txt_SlotChange.RoundingStep = 0
		Me.txt_SlotChange.ShadowColor = System.Drawing.Color.LightGray
		Me.txt_SlotChange.Size = New System.Drawing.Size(42, 16)
		Me.txt_SlotChange.TabIndex = 131
		Me.txt_SlotChange.Text = "-1"
		Me.txt_SlotChange.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.Enabled = False
		Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.Location = New System.Drawing.Point(8, 62)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(44, 13)
		Me.Label9.TabIndex = 132
		Me.Label9.Text = "Change"
		'
		'txt_SlotOut
		'
		Me.txt_SlotOut.ArrowsIncrement = 1
		Me.txt_SlotOut.BackColor = System.Drawing.Color.MintCream
		Me.txt_SlotOut.BackColor_Over = System.Drawing.Color.Moccasin
		Me.txt_SlotOut.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txt_SlotOut.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_SlotOut.ForeColor = System.Drawing.Color.Black
		Me.txt_SlotOut.Increment = 0.2
		Me.txt_SlotOut.Location = New System.Drawing.Point(62, 42)
		Me.txt_SlotOut.MaxValue = 999
		Me.txt_SlotOut.MinValue = -1
		Me.txt_SlotOut.Name = "txt_SlotOut"
		Me.txt_SlotOut.NumericValue = -1
		Me.txt_SlotOut.NumericValueInteger = -1
		Me.txt_SlotOut.RectangleColor = System.Drawing.Color.PowderBlue
		Me.txt_SlotOut.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
		Me.txt_SlotOut.RoundingStep = 0
		Me.txt_SlotOut.ShadowColor = System.Drawing.Color.LightGray
		Me.txt_SlotOut.Size = New System.Drawing.Size(42, 16)
		Me.txt_SlotOut.TabIndex = 129
		Me.txt_SlotOut.Text = "-1"
		Me.txt_SlotOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.Location = New System.Drawing.Point(8, 43)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(41, 13)
		Me.Label8.TabIndex = 130
		Me.Label8.Text = "Output"
		'
		'txt_SlotIn
		'
		Me.txt_SlotIn.ArrowsIncrement = 1
		Me.txt_SlotIn.BackColor = System.Drawing.Color.MintCream
		Me.txt_SlotIn.BackColor_Over = System.Drawing.Color.Moccasin
		Me.txt_SlotIn.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txt_SlotIn.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txt_SlotIn.ForeColor = System.Drawing.Color.Black
		Me.txt_SlotIn.Increment = 0.2
		Me.txt_SlotIn.Location = New System.Drawing.Point(62, 23)
		Me.txt_SlotIn.MaxValue = 999
		Me.txt_SlotIn.MinValue = -1
		Me.txt_SlotIn.Name = "txt_SlotIn"
		Me.txt_SlotIn.NumericValue = -1
		Me.txt_SlotIn.NumericValueInteger = -1
		Me.txt_SlotIn.RectangleColor = System.Drawing.Color.PowderBlue
		Me.txt_SlotIn.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
		Me.txt_SlotIn.RoundingStep = 0
		Me.txt_SlotIn.ShadowColor = System.Drawing.Color.LightGray
		Me.txt_SlotIn.Size = New System.Drawing.Size(42, 16)
		Me.txt_SlotIn.TabIndex = 127
		Me.txt_SlotIn.Text = "-1"
		Me.txt_SlotIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.Location = New System.Drawing.Point(9, 24)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(33, 13)
		Me.Label7.TabIndex = 128
		Me.Label7.Text = "Input"
		'
		'GroupBox2
		'
		Me.GroupBox2.BackColor = System.Drawing.Color.LightGoldenrodYellow
		Me.GroupBox2.Controls.Add(Me.Panel1)
		Me.GroupBox2.Controls.Add(Me.tk_Position)
		Me.GroupBox2.Controls.Add(Me.pBox1)
		Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox2.Location = New System.Drawing.Point(7, 95)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(114, 158)
		Me.GroupBox2.TabIndex = 151
		Me.GroupBox2.TabStop = False
		'
		'Form1
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.AliceBlue
		Me.ClientSize = New System.Drawing.Size(692, 257)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.GroupBox5)
		Me.Controls.Add(Me.GroupBox4)
		Me.Controls.Add(Me.chk_RecPlay)
		Me.Controls.Add(Me.chk_SineWave)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label_Time)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label_Samples)
		Me.Controls.Add(Me.Label14)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
		Me.MaximizeBox = False
		Me.Name = "Form1"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "WaveInOut Tester"
		CType(Me.tk_Position, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.pBox1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.tk_VolumeUP, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox4.ResumeLayout(False)
		Me.GroupBox4.PerformLayout()
		Me.GroupBox5.ResumeLayout(False)
		Me.GroupBox5.PerformLayout()
		CType(Me.tk_VolumeDW, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.tk_Pan, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.GroupBox2.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents tk_Position As System.Windows.Forms.TrackBar
	Friend WithEvents chk_RecPlay As System.Windows.Forms.CheckBox
	Friend WithEvents chk_SineWave As System.Windows.Forms.CheckBox
	Friend WithEvents Label_Time As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label_Samples As System.Windows.Forms.Label
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents pBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents tk_VolumeUP As System.Windows.Forms.TrackBar
	Friend WithEvents Timer2 As System.Windows.Forms.Timer
	Friend WithEvents chk_Looping As System.Windows.Forms.CheckBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Friend WithEvents Label22 As System.Windows.Forms.Label
	Friend WithEvents txt_Margin As CustomControlsLib.MyTextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents txt_MaxSpeedDW As CustomControlsLib.MyTextBox
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents txt_ResponseSpeed As CustomControlsLib.MyTextBox
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents txt_MaxSpeedUP As CustomControlsLib.MyTextBox
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
	Friend WithEvents chk_Follow As System.Windows.Forms.CheckBox
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents chk_Stereo As System.Windows.Forms.CheckBox
	Friend WithEvents tk_Pan As System.Windows.Forms.TrackBar
	Friend WithEvents lbl_Pan2 As System.Windows.Forms.Label
	Friend WithEvents lbl_Pan1 As System.Windows.Forms.Label
	Friend WithEvents chk_Change As System.Windows.Forms.CheckBox
	Friend WithEvents tk_VolumeDW As System.Windows.Forms.TrackBar
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents txt_OutDevice As CustomControlsLib.MyTextBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents txt_SlotOut As CustomControlsLib.MyTextBox
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents txt_SlotIn As CustomControlsLib.MyTextBox
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents chk_Play As CustomControlsLib.MyButton
	Friend WithEvents cmb_WaveFiles As CustomControlsLib.MyComboBox
	Friend WithEvents chk_Random As System.Windows.Forms.CheckBox
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents txt_SlotChange As CustomControlsLib.MyTextBox
	Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
