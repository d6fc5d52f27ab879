<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Audio_InOut
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    'poznámka: následující procedura je vyžadována Návrhářem Windows Form
    'Pro úpravy ji použijte Návrháře Windows Form.  
    'Neupravujte ji pomocí editoru kódu.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.bnt_Pray = New System.Windows.Forms.Button
        Me.bnt_Stop = New System.Windows.Forms.Button
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.bnt_GetNumBuffers = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'bnt_Pray
        '
        Me.bnt_Pray.Location = New System.Drawing.Point(16, 16)
        Me.bnt_Pray.Name = "bnt_Pray"
        Me.bnt_Pray.Size = New System.Drawing.Size(75, 23)
        Me.bnt_Pray.TabIndex = 0
        Me.bnt_Pray.Text = "Play"
        Me.bnt_Pray.UseVisualStyleBackColor = True
        '
        'bnt_Stop
        '
        Me.bnt_Stop.Location = New System.Drawing.Point(16, 56)
        Me.bnt_Stop.Name = "bnt_Stop"
        Me.bnt_Stop.Size = New System.Drawing.Size(75, 23)
        Me.bnt_Stop.TabIndex = 1
        Me.bnt_Stop.Text = "Stop"
        Me.bnt_Stop.UseVisualStyleBackColor = True
        '
        'bnt_GetNumBuffers
        '
        Me.bnt_GetNumBuffers.Location = New System.Drawing.Point(112, 56)
        Me.bnt_GetNumBuffers.Name = "bnt_GetNumBuffers"
        Me.bnt_GetNumBuffers.Size = New System.Drawing.Size(112, 23)
        Me.bnt_GetNumBuffers.TabIndex = 2
        Me.bnt_GetNumBuffers.Text = "Get_Num_Buffers"
        Me.bnt_GetNumBuffers.UseVisualStyleBackColor = True
        '
        'Audio_InOut
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 118)
        Me.Controls.Add(Me.bnt_GetNumBuffers)
        Me.Controls.Add(Me.bnt_Stop)
        Me.Controls.Add(Me.bnt_Pray)
        Me.Name = "Audio_InOut"
        Me.Text = "Audio_InOut"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents bnt_Pray As System.Windows.Forms.Button
    Private WithEvents bnt_Stop As System.Windows.Forms.Button
    Private WithEvents Timer As System.Windows.Forms.Timer
    Private WithEvents bnt_GetNumBuffers As System.Windows.Forms.Button

End Class
