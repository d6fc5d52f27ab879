<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        Me.DropDownPanel1 = New DropDownPanel.DropDownPanel()
        Me.DropDownPanel2 = New DropDownPanel.DropDownPanel()
        Me.SuspendLayout()
        '
        'DropDownPanel1
        '
        Me.DropDownPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DropDownPanel1.ButtonShape = DropDownPanel.DropDownPanel.eButtonShape.CircularCorners
        Me.DropDownPanel1.HeaderWidth = 276
        Me.DropDownPanel1.Location = New System.Drawing.Point(8, 8)
        Me.DropDownPanel1.Name = "DropDownPanel1"
        Me.DropDownPanel1.PanelBackColorA = System.Drawing.Color.LightSteelBlue
        Me.DropDownPanel1.PanelBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel1.PanelSize = New System.Drawing.Size(276, 100)
        Me.DropDownPanel1.PushPinState = DropDownPanel.DropDownPanel.ePushPinState.Show
        Me.DropDownPanel1.ShowPushPin = True
        Me.DropDownPanel1.StartUpState = DropDownPanel.DropDownPanel.eStartUpState.Closed
        Me.DropDownPanel1.TabIndex = 0
        Me.DropDownPanel1.Text = "Anchored Top, Left and Right"
        Me.DropDownPanel1.TextBoxBackColorA = System.Drawing.Color.White
        Me.DropDownPanel1.TextBoxBorderColor = System.Drawing.Color.Gray
        '
        'DropDownPanel2
        '
        Me.DropDownPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DropDownPanel2.ButtonShape = DropDownPanel.DropDownPanel.eButtonShape.SquareCorners
        Me.DropDownPanel2.HeaderWidth = 150
        Me.DropDownPanel2.Location = New System.Drawing.Point(134, 136)
        Me.DropDownPanel2.Name = "DropDownPanel2"
        Me.DropDownPanel2.PanelBackColorA = System.Drawing.Color.LightYellow
        Me.DropDownPanel2.PanelBorderColor = System.Drawing.Color.Gray
        Me.DropDownPanel2.PanelSize = New System.Drawing.Size(150, 80)
        Me.DropDownPanel2.PushPinState = DropDownPanel.DropDownPanel.ePushPinState.Show
        Me.DropDownPanel2.StartUpState = DropDownPanel.DropDownPanel.eStartUpState.Closed
        Me.DropDownPanel2.TabIndex = 1
        Me.DropDownPanel2.Text = "Bottom, Right"
        Me.DropDownPanel2.TextBoxBackColorA = System.Drawing.Color.White
        Me.DropDownPanel2.TextBoxBorderColor = System.Drawing.Color.Gray
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 164)
        Me.Controls.Add(Me.DropDownPanel1)
        Me.Controls.Add(Me.DropDownPanel2)
        Me.Name = "Form2"
        Me.Text = "Resize Anchored Test"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DropDownPanel1 As DropDownPanel.DropDownPanel
    Friend WithEvents DropDownPanel2 As DropDownPanel.DropDownPanel

End Class
