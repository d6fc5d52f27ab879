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

    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents MyTextBox1 As CustomControlsLib.MyTextBox
    Friend WithEvents MyTextBox2 As CustomControlsLib.MyTextBox
    Friend WithEvents MyTextBox3 As CustomControlsLib.MyTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents MyComboBox1 As CustomControlsLib.MyComboBox
    Friend WithEvents MyComboBox3 As CustomControlsLib.MyComboBox
    Friend WithEvents MyComboBox2 As CustomControlsLib.MyComboBox
    Friend WithEvents MyComboBox4 As CustomControlsLib.MyComboBox
    Friend WithEvents MyComboBox5 As CustomControlsLib.MyComboBox
    Friend WithEvents MyComboBox6 As CustomControlsLib.MyComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox_Language As CustomControlsLib.MyGroupBox
    Friend WithEvents ComboBox_Language As CustomControlsLib.MyComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents MyComboBox8 As CustomControlsLib.MyComboBox
    Friend WithEvents MyComboBox7 As CustomControlsLib.MyComboBox
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox4 As CustomControlsLib.MyTextBox
    Friend WithEvents MyTextBox5 As CustomControlsLib.MyTextBox
    Friend WithEvents MyTextBox6 As CustomControlsLib.MyTextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents MyTextBox7 As CustomControlsLib.MyTextBox
    Friend WithEvents MyTextBox8 As CustomControlsLib.MyTextBox
    Friend WithEvents MyTextBox9 As CustomControlsLib.MyTextBox
    Friend WithEvents MyGroupBox4 As CustomControlsLib.MyGroupBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Down_CenterX As CustomControlsLib.MyTextBox
    Friend WithEvents TextBox_Down_CenterY As CustomControlsLib.MyTextBox
    Friend WithEvents TextBox_Down_FocusX As CustomControlsLib.MyTextBox
    Friend WithEvents TextBox_Down_FocusY As CustomControlsLib.MyTextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox_CenterX As CustomControlsLib.MyTextBox
    Friend WithEvents TextBox_CenterY As CustomControlsLib.MyTextBox
    Friend WithEvents TextBox_FocusX As CustomControlsLib.MyTextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox_FocusY As CustomControlsLib.MyTextBox
    Friend WithEvents MyGroupBox3 As CustomControlsLib.MyGroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox_BlendUp3 As CustomControlsLib.MyTextBox
    Friend WithEvents TextBox_BlendUp2 As CustomControlsLib.MyTextBox
    Friend WithEvents TextBox_BlendUp1 As CustomControlsLib.MyTextBox
    Friend WithEvents TextBox_BlendDown3 As CustomControlsLib.MyTextBox
    Friend WithEvents TextBox_BlendDown2 As CustomControlsLib.MyTextBox
    Friend WithEvents TextBox_BlendDown1 As CustomControlsLib.MyTextBox
    Friend WithEvents CheckBox_EnableTextBoxes As System.Windows.Forms.CheckBox
    Friend WithEvents MyTextBox10 As CustomControlsLib.MyTextBox
    Friend WithEvents MyTextBox11 As CustomControlsLib.MyTextBox
    Friend WithEvents MyTextBox12 As CustomControlsLib.MyTextBox
    Friend WithEvents MyTextBox13 As CustomControlsLib.MyTextBox
    Friend WithEvents MyTextBox14 As CustomControlsLib.MyTextBox
    Friend WithEvents MyTextBox15 As CustomControlsLib.MyTextBox
    Friend WithEvents MyTextBox16 As CustomControlsLib.MyTextBox
    Friend WithEvents MyListView1 As CustomControlsLib.MyListView
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Bins As CustomControlsLib.MyComboBox
    Friend WithEvents cmb_Sampling As CustomControlsLib.MyComboBox
    Friend WithEvents cmb_PulsePolarity As CustomControlsLib.MyComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Button_SaveImage As System.Windows.Forms.Button

End Class
