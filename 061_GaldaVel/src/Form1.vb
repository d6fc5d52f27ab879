' Writes a tab-separated table of frequency points with 1 or 0 gains, and restores and stores the
' form's settings through Load_INI and Save_INI at load and close.
Imports System.IO

Public Class Form1
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = AppTitleAndVersion("")
        Load_INI()
        Me.Refresh()
        Me.Opacity = 1
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Save_INI()
    End Sub

    Private Sub btn_WriteFile_Click(sender As System.Object, e As System.EventArgs) Handles btn_WriteFile.Click
        Dim sw As StreamWriter
        Dim HiPass, LowPass, freq, ampl As Double
        Dim path As String = System.Windows.Forms.Application.StartupPath + "\Custom_Tables\xxxxx_CUSTOM-TABLE.txt"

        sw = Nothing
        sw = File.CreateText(path)

        Dim NumLines As Integer = CInt(Val(cmb_NumLines.Text))
        HiPass = Val(txt_HiPass.Text)
        LowPass = Val(txt_LowPass.Text)
        Dim SampleFreq As Double = Val(txt_SampleFreq.Text)
        sw.WriteLine("#" & ControlChars.Tab & NumLines.ToString & ControlChars.Tab & SampleFreq.ToString)
        ' Writes NumLines+1 rows from 0 to half the sample rate; with 4 lines at 1000 the
        ' frequencies are 0, 125, 250, 375 and 500.
        For n As Integer = 0 To NumLines
            freq = n * SampleFreq / 2 / NumLines
            ' ampl keeps its value between rows, so it stays 1 from the first frequency at HiPass
            ' until one passes LowPass.
            If freq >= HiPass Then ampl = 1
            If freq > LowPass Then ampl = 0

            sw.WriteLine(n.ToString & ControlChars.Tab & freq.ToString("0.00") & ControlChars.Tab & ampl.ToString("0.00"))
        Next
        sw.Close()

    End Sub
End Class
