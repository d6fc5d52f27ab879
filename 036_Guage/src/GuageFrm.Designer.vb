Partial Class GuageFrm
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
    Friend WithEvents cmdDrawGuage As System.Windows.Forms.Button
    Friend WithEvents cmdDrawCircle As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdDrawFilledCircle As System.Windows.Forms.Button
    Friend WithEvents cmdDrawBitmap As System.Windows.Forms.Button
    Friend WithEvents cmdDrawGuageFromClass2 As System.Windows.Forms.Button
    Friend WithEvents cmdDrawGuageFromClass As System.Windows.Forms.Button
    Friend WithEvents cmdDrawNeedle2 As System.Windows.Forms.Button
    Friend WithEvents cmdDrawNeedle As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveNeedle As System.Windows.Forms.Button
    Friend WithEvents cmdDrawClock As System.Windows.Forms.Button
    Friend WithEvents txtTickMarks As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTickStartAngle As System.Windows.Forms.TextBox
    Friend WithEvents txtTickEndAngle As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtIncrDirection As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtNeedlePercent As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNeedleColor As System.Windows.Forms.TextBox
    Friend WithEvents txtZeroOffset As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTickColor As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtGuageDiameter As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtNeedleWidth As System.Windows.Forms.TextBox
    Friend WithEvents cmdDrawGuage2 As System.Windows.Forms.Button
    Friend WithEvents cbxBGcolor As System.Windows.Forms.ComboBox
    Friend WithEvents chkSolidFill As System.Windows.Forms.CheckBox
    Friend WithEvents cmdDrawPie As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.cmdDrawGuage = New System.Windows.Forms.Button
        Me.cmdDrawCircle = New System.Windows.Forms.Button
        Me.cmdDrawGuageFromClass2 = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdDrawFilledCircle = New System.Windows.Forms.Button
        Me.cmdDrawBitmap = New System.Windows.Forms.Button
        Me.cmdDrawGuageFromClass = New System.Windows.Forms.Button
        Me.cmdDrawClock = New System.Windows.Forms.Button
        Me.cmdDrawGuage2 = New System.Windows.Forms.Button
        Me.chkSolidFill = New System.Windows.Forms.CheckBox
        Me.cmdDrawNeedle2 = New System.Windows.Forms.Button
        Me.cmdRefresh = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.cmdDrawNeedle = New System.Windows.Forms.Button
        Me.cmdRemoveNeedle = New System.Windows.Forms.Button
        Me.txtTickMarks = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtTickStartAngle = New System.Windows.Forms.TextBox
        Me.txtTickEndAngle = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtIncrDirection = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtNeedlePercent = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtNeedleColor = New System.Windows.Forms.TextBox
        Me.txtZeroOffset = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtTickColor = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtGuageDiameter = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtNeedleWidth = New System.Windows.Forms.TextBox
        Me.cbxBGcolor = New System.Windows.Forms.ComboBox
        Me.cmdDrawPie = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdDrawGuage
        '
        Me.cmdDrawGuage.Location = New System.Drawing.Point(456, 72)
        Me.cmdDrawGuage.Name = "cmdDrawGuage"
        Me.cmdDrawGuage.Size = New System.Drawing.Size(80, 24)
        Me.cmdDrawGuage.TabIndex = 6
        Me.cmdDrawGuage.Text = "Draw Guage"
        Me.ToolTip1.SetToolTip(Me.cmdDrawGuage, "This draws a guage directly")
        '
        'cmdDrawCircle
        '
        Me.cmdDrawCircle.Location = New System.Drawing.Point(456, 8)
        Me.cmdDrawCircle.Name = "cmdDrawCircle"
        Me.cmdDrawCircle.Size = New System.Drawing.Size(80, 24)
        Me.cmdDrawCircle.TabIndex = 4
        Me.cmdDrawCircle.Text = "Draw Circle"
        '
        'cmdDrawGuageFromClass2
        '
        Me.cmdDrawGuageFromClass2.Location = New System.Drawing.Point(368, 8)
        Me.cmdDrawGuageFromClass2.Name = "cmdDrawGuageFromClass2"
        Me.cmdDrawGuageFromClass2.Size = New System.Drawing.Size(80, 32)
        Me.cmdDrawGuageFromClass2.TabIndex = 2
        Me.cmdDrawGuageFromClass2.Text = "Draw Guage from Class2 directly on form"
        Me.ToolTip1.SetToolTip(Me.cmdDrawGuageFromClass2, "This uses the class Guage2Cls to draw a guage")
        '
        'cmdDrawFilledCircle
        '
        Me.cmdDrawFilledCircle.Location = New System.Drawing.Point(456, 40)
        Me.cmdDrawFilledCircle.Name = "cmdDrawFilledCircle"
        Me.cmdDrawFilledCircle.Size = New System.Drawing.Size(80, 24)
        Me.cmdDrawFilledCircle.TabIndex = 5
        Me.cmdDrawFilledCircle.Text = "Draw Filled"
        Me.ToolTip1.SetToolTip(Me.cmdDrawFilledCircle, "This draws a guage directly")
        '
        'cmdDrawBitmap
        '
        Me.cmdDrawBitmap.Location = New System.Drawing.Point(456, 240)
        Me.cmdDrawBitmap.Name = "cmdDrawBitmap"
        Me.cmdDrawBitmap.Size = New System.Drawing.Size(80, 24)
        Me.cmdDrawBitmap.TabIndex = 10
        Me.cmdDrawBitmap.Text = "Draw Bitmap"
        Me.ToolTip1.SetToolTip(Me.cmdDrawBitmap, "Draw Bitmap in PictureBox1")
        '
        'cmdDrawGuageFromClass
        '
        Me.cmdDrawGuageFromClass.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDrawGuageFromClass.Location = New System.Drawing.Point(512, 376)
        Me.cmdDrawGuageFromClass.Name = "cmdDrawGuageFromClass"
        Me.cmdDrawGuageFromClass.Size = New System.Drawing.Size(80, 32)
        Me.cmdDrawGuageFromClass.TabIndex = 12
        Me.cmdDrawGuageFromClass.Text = "Draw Guage from Class"
        Me.ToolTip1.SetToolTip(Me.cmdDrawGuageFromClass, "This uses the bitmap class GuageCls to draw a guage")
        '
        'cmdDrawClock
        '
        Me.cmdDrawClock.Location = New System.Drawing.Point(456, 208)
        Me.cmdDrawClock.Name = "cmdDrawClock"
        Me.cmdDrawClock.Size = New System.Drawing.Size(80, 24)
        Me.cmdDrawClock.TabIndex = 9
        Me.cmdDrawClock.Text = "Draw Clock"
        Me.ToolTip1.SetToolTip(Me.cmdDrawClock, "Draw Bitmap in PictureBox1")
        '
        'cmdDrawGuage2
        '
        Me.cmdDrawGuage2.Location = New System.Drawing.Point(608, 376)
        Me.cmdDrawGuage2.Name = "cmdDrawGuage2"
        Me.cmdDrawGuage2.Size = New System.Drawing.Size(80, 32)
        Me.cmdDrawGuage2.TabIndex = 37
        Me.cmdDrawGuage2.Text = "Draw Guage from Class"
        Me.ToolTip1.SetToolTip(Me.cmdDrawGuage2, "This is an animated version, moving the needle 0 to 100%")
        '
        'chkSolidFill
        '
        Me.chkSolidFill.Location = New System.Drawing.Point(560, 48)
        Me.chkSolidFill.Name = "chkSolidFill"
        Me.chkSolidFill.Size = New System.Drawing.Size(128, 16)
        Me.chkSolidFill.TabIndex = 40
        Me.chkSolidFill.Text = "Solid fill"
        Me.ToolTip1.SetToolTip(Me.chkSolidFill, "Versus starburst pattern")
        '
        'cmdDrawNeedle2
        '
        Me.cmdDrawNeedle2.Location = New System.Drawing.Point(368, 48)
        Me.cmdDrawNeedle2.Name = "cmdDrawNeedle2"
        Me.cmdDrawNeedle2.Size = New System.Drawing.Size(80, 24)
        Me.cmdDrawNeedle2.TabIndex = 3
        Me.cmdDrawNeedle2.Text = "Draw Needle"
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Location = New System.Drawing.Point(456, 272)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(80, 24)
        Me.cmdRefresh.TabIndex = 11
        Me.cmdRefresh.Text = "Refresh"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(144, 104)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(208, 192)
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'cmdDrawNeedle
        '
        Me.cmdDrawNeedle.Location = New System.Drawing.Point(456, 144)
        Me.cmdDrawNeedle.Name = "cmdDrawNeedle"
        Me.cmdDrawNeedle.Size = New System.Drawing.Size(80, 24)
        Me.cmdDrawNeedle.TabIndex = 7
        Me.cmdDrawNeedle.Text = "Draw Needle"
        '
        'cmdRemoveNeedle
        '
        Me.cmdRemoveNeedle.Location = New System.Drawing.Point(456, 176)
        Me.cmdRemoveNeedle.Name = "cmdRemoveNeedle"
        Me.cmdRemoveNeedle.Size = New System.Drawing.Size(80, 24)
        Me.cmdRemoveNeedle.TabIndex = 8
        Me.cmdRemoveNeedle.Text = "Remove Needle"
        '
        'txtTickMarks
        '
        Me.txtTickMarks.Location = New System.Drawing.Point(560, 160)
        Me.txtTickMarks.Name = "txtTickMarks"
        Me.txtTickMarks.Size = New System.Drawing.Size(32, 20)
        Me.txtTickMarks.TabIndex = 16
        Me.txtTickMarks.Text = "15"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(592, 160)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Tickmarks"
        '
        'txtTickStartAngle
        '
        Me.txtTickStartAngle.Location = New System.Drawing.Point(560, 184)
        Me.txtTickStartAngle.Name = "txtTickStartAngle"
        Me.txtTickStartAngle.Size = New System.Drawing.Size(32, 20)
        Me.txtTickStartAngle.TabIndex = 18
        Me.txtTickStartAngle.Text = "10"
        '
        'txtTickEndAngle
        '
        Me.txtTickEndAngle.Location = New System.Drawing.Point(560, 208)
        Me.txtTickEndAngle.Name = "txtTickEndAngle"
        Me.txtTickEndAngle.Size = New System.Drawing.Size(32, 20)
        Me.txtTickEndAngle.TabIndex = 19
        Me.txtTickEndAngle.Text = "120"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(592, 184)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Tick start angle"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(592, 208)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Tick end angle"
        '
        'txtIncrDirection
        '
        Me.txtIncrDirection.Location = New System.Drawing.Point(560, 96)
        Me.txtIncrDirection.Name = "txtIncrDirection"
        Me.txtIncrDirection.Size = New System.Drawing.Size(32, 20)
        Me.txtIncrDirection.TabIndex = 22
        Me.txtIncrDirection.Text = "CCW"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(592, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 16)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "CW or CCW"
        '
        'txtNeedlePercent
        '
        Me.txtNeedlePercent.Location = New System.Drawing.Point(560, 272)
        Me.txtNeedlePercent.Name = "txtNeedlePercent"
        Me.txtNeedlePercent.Size = New System.Drawing.Size(48, 20)
        Me.txtNeedlePercent.TabIndex = 24
        Me.txtNeedlePercent.Text = "0"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(608, 272)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Needle %"
        '
        'txtNeedleColor
        '
        Me.txtNeedleColor.Location = New System.Drawing.Point(560, 296)
        Me.txtNeedleColor.Name = "txtNeedleColor"
        Me.txtNeedleColor.Size = New System.Drawing.Size(56, 20)
        Me.txtNeedleColor.TabIndex = 26
        Me.txtNeedleColor.Text = "Yellow"
        '
        'txtZeroOffset
        '
        Me.txtZeroOffset.Location = New System.Drawing.Point(560, 72)
        Me.txtZeroOffset.Name = "txtZeroOffset"
        Me.txtZeroOffset.Size = New System.Drawing.Size(32, 20)
        Me.txtZeroOffset.TabIndex = 27
        Me.txtZeroOffset.Text = "0"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(616, 296)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "Needle color"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(592, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Zero offset"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(560, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 16)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "BG color"
        '
        'txtTickColor
        '
        Me.txtTickColor.Location = New System.Drawing.Point(560, 232)
        Me.txtTickColor.Name = "txtTickColor"
        Me.txtTickColor.Size = New System.Drawing.Size(56, 20)
        Me.txtTickColor.TabIndex = 32
        Me.txtTickColor.Text = "Black"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(616, 232)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 16)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Tick color"
        '
        'txtGuageDiameter
        '
        Me.txtGuageDiameter.Location = New System.Drawing.Point(560, 120)
        Me.txtGuageDiameter.Name = "txtGuageDiameter"
        Me.txtGuageDiameter.Size = New System.Drawing.Size(32, 20)
        Me.txtGuageDiameter.TabIndex = 34
        Me.txtGuageDiameter.Text = "150"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(592, 120)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 16)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "Guage diameter"
        '
        'txtNeedleWidth
        '
        Me.txtNeedleWidth.Location = New System.Drawing.Point(560, 320)
        Me.txtNeedleWidth.Name = "txtNeedleWidth"
        Me.txtNeedleWidth.Size = New System.Drawing.Size(32, 20)
        Me.txtNeedleWidth.TabIndex = 36
        Me.txtNeedleWidth.Text = "3"
        '
        'cbxBGcolor
        '
        Me.cbxBGcolor.Location = New System.Drawing.Point(560, 24)
        Me.cbxBGcolor.Name = "cbxBGcolor"
        Me.cbxBGcolor.Size = New System.Drawing.Size(96, 21)
        Me.cbxBGcolor.TabIndex = 38
        Me.cbxBGcolor.Text = "LightBlue"
        '
        'cmdDrawPie
        '
        Me.cmdDrawPie.Location = New System.Drawing.Point(456, 304)
        Me.cmdDrawPie.Name = "cmdDrawPie"
        Me.cmdDrawPie.Size = New System.Drawing.Size(80, 24)
        Me.cmdDrawPie.TabIndex = 12
        Me.cmdDrawPie.Text = "Draw Pie"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(592, 320)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 16)
        Me.Label11.TabIndex = 42
        Me.Label11.Text = "Needle width"
        '
        'GuageFrm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(696, 413)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmdDrawPie)
        Me.Controls.Add(Me.chkSolidFill)
        Me.Controls.Add(Me.cbxBGcolor)
        Me.Controls.Add(Me.cmdDrawGuage2)
        Me.Controls.Add(Me.txtNeedleWidth)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtGuageDiameter)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtTickColor)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtZeroOffset)
        Me.Controls.Add(Me.txtNeedleColor)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtNeedlePercent)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtIncrDirection)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTickEndAngle)
        Me.Controls.Add(Me.txtTickStartAngle)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtTickMarks)
        Me.Controls.Add(Me.cmdDrawClock)
        Me.Controls.Add(Me.cmdRemoveNeedle)
        Me.Controls.Add(Me.cmdDrawNeedle)
        Me.Controls.Add(Me.cmdDrawGuageFromClass)
        Me.Controls.Add(Me.cmdDrawBitmap)
        Me.Controls.Add(Me.cmdDrawFilledCircle)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cmdRefresh)
        Me.Controls.Add(Me.cmdDrawNeedle2)
        Me.Controls.Add(Me.cmdDrawGuageFromClass2)
        Me.Controls.Add(Me.cmdDrawCircle)
        Me.Controls.Add(Me.cmdDrawGuage)
        Me.Name = "GuageFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub

End Class
