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
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
      Me.TextBox1 = New System.Windows.Forms.TextBox()
      Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
      Me.Txt_RouterEnable_Slot = New System.Windows.Forms.TextBox()
      Me.Txt_TestNetKO_Seconds = New System.Windows.Forms.TextBox()
      Me.Txt_RouterDisable_Seconds = New System.Windows.Forms.TextBox()
      Me.Txt_WaitReconnection_Seconds = New System.Windows.Forms.TextBox()
      Me.Label1 = New System.Windows.Forms.Label()
      Me.Label2 = New System.Windows.Forms.Label()
      Me.Label3 = New System.Windows.Forms.Label()
      Me.Label4 = New System.Windows.Forms.Label()
      Me.SuspendLayout()
      '
      'TextBox1
      '
      Me.TextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.TextBox1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.TextBox1.Location = New System.Drawing.Point(15, 9)
      Me.TextBox1.Multiline = True
      Me.TextBox1.Name = "TextBox1"
      Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
      Me.TextBox1.Size = New System.Drawing.Size(346, 209)
      Me.TextBox1.TabIndex = 3
      '
      'Timer1
      '
      '
      'Txt_RouterEnable_Slot
      '
      Me.Txt_RouterEnable_Slot.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.Txt_RouterEnable_Slot.Location = New System.Drawing.Point(116, 228)
      Me.Txt_RouterEnable_Slot.Name = "Txt_RouterEnable_Slot"
      Me.Txt_RouterEnable_Slot.Size = New System.Drawing.Size(35, 20)
      Me.Txt_RouterEnable_Slot.TabIndex = 4
      Me.Txt_RouterEnable_Slot.Text = "100"
      Me.Txt_RouterEnable_Slot.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
      '
      'Txt_TestNetKO_Seconds
      '
      Me.Txt_TestNetKO_Seconds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.Txt_TestNetKO_Seconds.Location = New System.Drawing.Point(291, 228)
      Me.Txt_TestNetKO_Seconds.Name = "Txt_TestNetKO_Seconds"
      Me.Txt_TestNetKO_Seconds.Size = New System.Drawing.Size(36, 20)
      Me.Txt_TestNetKO_Seconds.TabIndex = 5
      Me.Txt_TestNetKO_Seconds.Text = "20"
      Me.Txt_TestNetKO_Seconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
      '
      'Txt_RouterDisable_Seconds
      '
      Me.Txt_RouterDisable_Seconds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.Txt_RouterDisable_Seconds.Location = New System.Drawing.Point(116, 252)
      Me.Txt_RouterDisable_Seconds.Name = "Txt_RouterDisable_Seconds"
      Me.Txt_RouterDisable_Seconds.Size = New System.Drawing.Size(35, 20)
      Me.Txt_RouterDisable_Seconds.TabIndex = 6
      Me.Txt_RouterDisable_Seconds.Text = "2"
      Me.Txt_RouterDisable_Seconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
      '
      'Txt_WaitReconnection_Seconds
      '
      Me.Txt_WaitReconnection_Seconds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.Txt_WaitReconnection_Seconds.Location = New System.Drawing.Point(291, 251)
      Me.Txt_WaitReconnection_Seconds.Name = "Txt_WaitReconnection_Seconds"
      Me.Txt_WaitReconnection_Seconds.Size = New System.Drawing.Size(34, 20)
      Me.Txt_WaitReconnection_Seconds.TabIndex = 7
      Me.Txt_WaitReconnection_Seconds.Text = "100"
      Me.Txt_WaitReconnection_Seconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
      '
      'Label1
      '
      Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.Label1.AutoSize = True
      Me.Label1.Location = New System.Drawing.Point(16, 232)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(96, 13)
      Me.Label1.TabIndex = 8
      Me.Label1.Text = "Slot Router Enable"
      '
      'Label2
      '
      Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.Label2.AutoSize = True
      Me.Label2.Location = New System.Drawing.Point(183, 232)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(105, 13)
      Me.Label2.TabIndex = 9
      Me.Label2.Text = "Wait for NetKO (sec)"
      '
      'Label3
      '
      Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.Label3.AutoSize = True
      Me.Label3.Location = New System.Drawing.Point(23, 256)
      Me.Label3.Name = "Label3"
      Me.Label3.Size = New System.Drawing.Size(90, 13)
      Me.Label3.TabIndex = 10
      Me.Label3.Text = "Disable time (sec)"
      '
      'Label4
      '
      Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.Label4.AutoSize = True
      Me.Label4.Location = New System.Drawing.Point(168, 255)
      Me.Label4.Name = "Label4"
      Me.Label4.Size = New System.Drawing.Size(120, 13)
      Me.Label4.TabIndex = 11
      Me.Label4.Text = "Wait reconnection (sec)"
      '
      'Form1
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(374, 279)
      Me.Controls.Add(Me.Label4)
      Me.Controls.Add(Me.Label3)
      Me.Controls.Add(Me.Label2)
      Me.Controls.Add(Me.Label1)
      Me.Controls.Add(Me.Txt_WaitReconnection_Seconds)
      Me.Controls.Add(Me.Txt_RouterDisable_Seconds)
      Me.Controls.Add(Me.Txt_TestNetKO_Seconds)
      Me.Controls.Add(Me.Txt_RouterEnable_Slot)
      Me.Controls.Add(Me.TextBox1)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.MinimumSize = New System.Drawing.Size(388, 253)
      Me.Name = "Form1"
      Me.Text = "Form1"
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
   Friend WithEvents Timer1 As System.Windows.Forms.Timer
   Friend WithEvents Txt_RouterEnable_Slot As System.Windows.Forms.TextBox
   Friend WithEvents Txt_TestNetKO_Seconds As System.Windows.Forms.TextBox
   Friend WithEvents Txt_RouterDisable_Seconds As System.Windows.Forms.TextBox
   Friend WithEvents Txt_WaitReconnection_Seconds As System.Windows.Forms.TextBox
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
