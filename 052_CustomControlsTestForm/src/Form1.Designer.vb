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

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents MyButtonCustom As CustomControlsLib.MyButton
    Friend WithEvents MyButtonOverPanel3 As CustomControlsLib.MyButton
    Friend WithEvents MyButtonRound As CustomControlsLib.MyButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents MyButtonOverPanel1 As CustomControlsLib.MyButton
    Friend WithEvents MyButtonOverPanel2 As CustomControlsLib.MyButton
    Friend WithEvents MyButtonRound2 As CustomControlsLib.MyButton
    Friend WithEvents MyButtonEllipse As CustomControlsLib.MyButton
    Friend WithEvents MyButtonJack As CustomControlsLib.MyButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MyButtonBB As CustomControlsLib.MyButton
    Friend WithEvents MyButtonHHG As CustomControlsLib.MyButton
    Friend WithEvents MyButtonBob As CustomControlsLib.MyButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MyButton2 As CustomControlsLib.MyButton
    Friend WithEvents MyButton3 As CustomControlsLib.MyButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents MyButtonON As CustomControlsLib.MyButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents MyButtonBubble As CustomControlsLib.MyButton
    Friend WithEvents MyButtonDuhMan As CustomControlsLib.MyButton
    Friend WithEvents MyButtonGDExit As CustomControlsLib.MyButton
    Friend WithEvents MyButton4 As CustomControlsLib.MyButton
    Friend WithEvents MyButton6 As CustomControlsLib.MyButton
    Friend WithEvents MyButton5 As CustomControlsLib.MyButton
    Friend WithEvents MyButton7 As CustomControlsLib.MyButton
    Friend WithEvents MyButton1 As CustomControlsLib.MyButton
    Friend WithEvents MyButtonMoveLeft As CustomControlsLib.MyButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents MyButtonMoveDn As CustomControlsLib.MyButton
    Friend WithEvents MyButtonMoveUp As CustomControlsLib.MyButton
    Friend WithEvents MyButtonMoveRight As CustomControlsLib.MyButton
    Friend WithEvents panMoveLabel As System.Windows.Forms.Panel
    Friend WithEvents lblMove As System.Windows.Forms.Label
    Friend WithEvents MyButtonMoveCenter As CustomControlsLib.MyButton
    Friend WithEvents MyButton8 As CustomControlsLib.MyButton
    Friend WithEvents MyButton9 As CustomControlsLib.MyButton
    Friend WithEvents chkEnabledExamples As System.Windows.Forms.CheckBox
    Friend WithEvents chkPanelBack As System.Windows.Forms.CheckBox
    Friend WithEvents MyButton10 As CustomControlsLib.MyButton
    Friend WithEvents MyButton13 As CustomControlsLib.MyButton
    Friend WithEvents MyButton12 As CustomControlsLib.MyButton
    Friend WithEvents MyButton11 As CustomControlsLib.MyButton
    Friend WithEvents MyGroupBox1 As CustomControlsLib.MyGroupBox
    Friend WithEvents MyGroupBox2 As CustomControlsLib.MyGroupBox
    Friend WithEvents MyButton18 As CustomControlsLib.MyButton
    Friend WithEvents MyButton14 As CustomControlsLib.MyButton
    Friend WithEvents MyButton15 As CustomControlsLib.MyButton
    Friend WithEvents MyButton16 As CustomControlsLib.MyButton
    Friend WithEvents MyButton17 As CustomControlsLib.MyButton
    Friend WithEvents MyButton19 As CustomControlsLib.MyButton
    Friend WithEvents MyTabControl1 As CustomControlsLib.MyTabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents MyButton22 As CustomControlsLib.MyButton
    Friend WithEvents MyButton21 As CustomControlsLib.MyButton
    Friend WithEvents MyButton20 As CustomControlsLib.MyButton
End Class
