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
    Friend WithEvents CButtonCustom As CustomControlsLib.MyButton
    Friend WithEvents CButtonOverPanel3 As CustomControlsLib.MyButton
    Friend WithEvents CButtonRound As CustomControlsLib.MyButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CButtonOverPanel1 As CustomControlsLib.MyButton
    Friend WithEvents CButtonOverPanel2 As CustomControlsLib.MyButton
    Friend WithEvents CButtonRound2 As CustomControlsLib.MyButton
    Friend WithEvents CButtonEllipse As CustomControlsLib.MyButton
    Friend WithEvents CButtonJack As CustomControlsLib.MyButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents CButtonBB As CustomControlsLib.MyButton
    Friend WithEvents CButtonHHG As CustomControlsLib.MyButton
    Friend WithEvents CButtonBob As CustomControlsLib.MyButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CButton2 As CustomControlsLib.MyButton
    Friend WithEvents CButton3 As CustomControlsLib.MyButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents CButtonON As CustomControlsLib.MyButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents CButtonBubble As CustomControlsLib.MyButton
    Friend WithEvents CButtonDuhMan As CustomControlsLib.MyButton
    Friend WithEvents CButtonGDExit As CustomControlsLib.MyButton
    Friend WithEvents CButton4 As CustomControlsLib.MyButton
    Friend WithEvents CButton6 As CustomControlsLib.MyButton
    Friend WithEvents CButton5 As CustomControlsLib.MyButton
    Friend WithEvents CButton7 As CustomControlsLib.MyButton
    Friend WithEvents CButton1 As CustomControlsLib.MyButton
    Friend WithEvents CButtonMoveLeft As CustomControlsLib.MyButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents CButtonMoveDn As CustomControlsLib.MyButton
    Friend WithEvents CButtonMoveUp As CustomControlsLib.MyButton
    Friend WithEvents CButtonMoveRight As CustomControlsLib.MyButton
    Friend WithEvents panMoveLabel As System.Windows.Forms.Panel
    Friend WithEvents lblMove As System.Windows.Forms.Label
    Friend WithEvents CButtonMoveCenter As CustomControlsLib.MyButton
    Friend WithEvents CButton8 As CustomControlsLib.MyButton
    Friend WithEvents CButton9 As CustomControlsLib.MyButton
    Friend WithEvents chkEnabledExamples As System.Windows.Forms.CheckBox
    Friend WithEvents chkPanelBack As System.Windows.Forms.CheckBox
    Friend WithEvents CButton10 As CustomControlsLib.MyButton
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents CButton13 As CustomControlsLib.MyButton
    Friend WithEvents CButton12 As CustomControlsLib.MyButton
    Friend WithEvents CButton11 As CustomControlsLib.MyButton
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents CButton14 As CustomControlsLib.MyButton
    Friend WithEvents CButton15 As CustomControlsLib.MyButton
    Friend WithEvents CButton17 As CustomControlsLib.MyButton
    Friend WithEvents CButton16 As CustomControlsLib.MyButton

End Class
