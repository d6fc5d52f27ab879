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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txt_ComuneBase = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_RaggioKm = New System.Windows.Forms.TextBox
        Me.btn_OrdinaAlfabeticamente = New System.Windows.Forms.Button
        Me.btn_OrdinaPerAbitanti = New System.Windows.Forms.Button
        Me.btn_OrdinaPerSuperfice = New System.Windows.Forms.Button
        Me.btn_ReportMonoRiga = New System.Windows.Forms.Button
        Me.btn_ReportMultiRiga = New System.Windows.Forms.Button
        Me.btn_ReportMultiRigaConDati = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_AbitantiMinimi = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'txt_ComuneBase
        '
        Me.txt_ComuneBase.Location = New System.Drawing.Point(88, 11)
        Me.txt_ComuneBase.Name = "txt_ComuneBase"
        Me.txt_ComuneBase.Size = New System.Drawing.Size(103, 20)
        Me.txt_ComuneBase.TabIndex = 0
        Me.txt_ComuneBase.Text = "Trino"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Comune base"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Raggio Km"
        '
        'txt_RaggioKm
        '
        Me.txt_RaggioKm.Location = New System.Drawing.Point(88, 36)
        Me.txt_RaggioKm.Name = "txt_RaggioKm"
        Me.txt_RaggioKm.Size = New System.Drawing.Size(103, 20)
        Me.txt_RaggioKm.TabIndex = 2
        Me.txt_RaggioKm.Text = "150"
        '
        'btn_OrdinaAlfabeticamente
        '
        Me.btn_OrdinaAlfabeticamente.Location = New System.Drawing.Point(9, 92)
        Me.btn_OrdinaAlfabeticamente.Name = "btn_OrdinaAlfabeticamente"
        Me.btn_OrdinaAlfabeticamente.Size = New System.Drawing.Size(179, 27)
        Me.btn_OrdinaAlfabeticamente.TabIndex = 4
        Me.btn_OrdinaAlfabeticamente.Text = "Ordina alfabeticamente"
        Me.btn_OrdinaAlfabeticamente.UseVisualStyleBackColor = True
        '
        'btn_OrdinaPerAbitanti
        '
        Me.btn_OrdinaPerAbitanti.Location = New System.Drawing.Point(9, 119)
        Me.btn_OrdinaPerAbitanti.Name = "btn_OrdinaPerAbitanti"
        Me.btn_OrdinaPerAbitanti.Size = New System.Drawing.Size(179, 27)
        Me.btn_OrdinaPerAbitanti.TabIndex = 5
        Me.btn_OrdinaPerAbitanti.Text = "Ordina per abitanti"
        Me.btn_OrdinaPerAbitanti.UseVisualStyleBackColor = True
        '
        'btn_OrdinaPerSuperfice
        '
        Me.btn_OrdinaPerSuperfice.Location = New System.Drawing.Point(9, 146)
        Me.btn_OrdinaPerSuperfice.Name = "btn_OrdinaPerSuperfice"
        Me.btn_OrdinaPerSuperfice.Size = New System.Drawing.Size(179, 27)
        Me.btn_OrdinaPerSuperfice.TabIndex = 6
        Me.btn_OrdinaPerSuperfice.Text = "Ordina per Superfice"
        Me.btn_OrdinaPerSuperfice.UseVisualStyleBackColor = True
        '
        'btn_ReportMonoRiga
        '
        Me.btn_ReportMonoRiga.Location = New System.Drawing.Point(12, 201)
        Me.btn_ReportMonoRiga.Name = "btn_ReportMonoRiga"
        Me.btn_ReportMonoRiga.Size = New System.Drawing.Size(179, 27)
        Me.btn_ReportMonoRiga.TabIndex = 7
        Me.btn_ReportMonoRiga.Text = "Report mono-riga"
        Me.btn_ReportMonoRiga.UseVisualStyleBackColor = True
        '
        'btn_ReportMultiRiga
        '
        Me.btn_ReportMultiRiga.Location = New System.Drawing.Point(12, 234)
        Me.btn_ReportMultiRiga.Name = "btn_ReportMultiRiga"
        Me.btn_ReportMultiRiga.Size = New System.Drawing.Size(179, 27)
        Me.btn_ReportMultiRiga.TabIndex = 8
        Me.btn_ReportMultiRiga.Text = "Report multiriga"
        Me.btn_ReportMultiRiga.UseVisualStyleBackColor = True
        '
        'btn_ReportMultiRigaConDati
        '
        Me.btn_ReportMultiRigaConDati.Location = New System.Drawing.Point(12, 267)
        Me.btn_ReportMultiRigaConDati.Name = "btn_ReportMultiRigaConDati"
        Me.btn_ReportMultiRigaConDati.Size = New System.Drawing.Size(179, 27)
        Me.btn_ReportMultiRigaConDati.TabIndex = 9
        Me.btn_ReportMultiRigaConDati.Text = "Report multiriga con dati"
        Me.btn_ReportMultiRigaConDati.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Abitanti minimi"
        '
        'txt_AbitantiMinimi
        '
        Me.txt_AbitantiMinimi.Location = New System.Drawing.Point(88, 61)
        Me.txt_AbitantiMinimi.Name = "txt_AbitantiMinimi"
        Me.txt_AbitantiMinimi.Size = New System.Drawing.Size(103, 20)
        Me.txt_AbitantiMinimi.TabIndex = 10
        Me.txt_AbitantiMinimi.Text = "0"
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(202, 303)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_AbitantiMinimi)
        Me.Controls.Add(Me.btn_ReportMultiRigaConDati)
        Me.Controls.Add(Me.btn_ReportMultiRiga)
        Me.Controls.Add(Me.btn_ReportMonoRiga)
        Me.Controls.Add(Me.btn_OrdinaPerSuperfice)
        Me.Controls.Add(Me.btn_OrdinaPerAbitanti)
        Me.Controls.Add(Me.btn_OrdinaAlfabeticamente)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_RaggioKm)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_ComuneBase)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Comuni d'Italia"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_ComuneBase As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_RaggioKm As System.Windows.Forms.TextBox
    Friend WithEvents btn_OrdinaAlfabeticamente As System.Windows.Forms.Button
    Friend WithEvents btn_OrdinaPerAbitanti As System.Windows.Forms.Button
    Friend WithEvents btn_OrdinaPerSuperfice As System.Windows.Forms.Button
    Friend WithEvents btn_ReportMonoRiga As System.Windows.Forms.Button
    Friend WithEvents btn_ReportMultiRiga As System.Windows.Forms.Button
    Friend WithEvents btn_ReportMultiRigaConDati As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_AbitantiMinimi As System.Windows.Forms.TextBox
End Class
