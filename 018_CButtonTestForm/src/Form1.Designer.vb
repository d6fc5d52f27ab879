<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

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
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CButtonCustom As CButtonLib.CButton
    Friend WithEvents CButtonOverPanel3 As CButtonLib.CButton
    Friend WithEvents CButtonRound As CButtonLib.CButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CButtonOverPanel1 As CButtonLib.CButton
    Friend WithEvents CButtonOverPanel2 As CButtonLib.CButton
    Friend WithEvents CButtonRound2 As CButtonLib.CButton
    Friend WithEvents CButtonEllipse As CButtonLib.CButton
    Friend WithEvents CButtonJack As CButtonLib.CButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents CButtonBB As CButtonLib.CButton
    Friend WithEvents CButtonHHG As CButtonLib.CButton
    Friend WithEvents CButtonBob As CButtonLib.CButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CButton2 As CButtonLib.CButton
    Friend WithEvents CButton3 As CButtonLib.CButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents CButtonON As CButtonLib.CButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents CButtonBubble As CButtonLib.CButton
    Friend WithEvents CButtonDuhMan As CButtonLib.CButton
    Friend WithEvents CButtonGDExit As CButtonLib.CButton
    Friend WithEvents CButton4 As CButtonLib.CButton
    Friend WithEvents CButton6 As CButtonLib.CButton
    Friend WithEvents CButton5 As CButtonLib.CButton
    Friend WithEvents CButton7 As CButtonLib.CButton
    Friend WithEvents CButton1 As CButtonLib.CButton
    Friend WithEvents CButtonMoveLeft As CButtonLib.CButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents CButtonMoveDn As CButtonLib.CButton
    Friend WithEvents CButtonMoveUp As CButtonLib.CButton
    Friend WithEvents CButtonMoveRight As CButtonLib.CButton
    Friend WithEvents panMoveLabel As System.Windows.Forms.Panel
    Friend WithEvents lblMove As System.Windows.Forms.Label
    Friend WithEvents CButtonMoveCenter As CButtonLib.CButton
    Friend WithEvents CButton8 As CButtonLib.CButton
    Friend WithEvents CButton9 As CButtonLib.CButton
    Friend WithEvents chkEnabledExamples As System.Windows.Forms.CheckBox
    Friend WithEvents chkPanelBack As System.Windows.Forms.CheckBox
    Friend WithEvents CButton10 As CButtonLib.CButton
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents CButton13 As CButtonLib.CButton
    Friend WithEvents CButton12 As CButtonLib.CButton
    Friend WithEvents CButton11 As CButtonLib.CButton
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents CButton14 As CButtonLib.CButton
    Friend WithEvents CButton15 As CButtonLib.CButton
    Friend WithEvents CButton17 As CButtonLib.CButton
    Friend WithEvents CButton16 As CButtonLib.CButton

End Class
