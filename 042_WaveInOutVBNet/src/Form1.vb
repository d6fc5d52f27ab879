' Links the form's controls to a wave file player, a sine wave player and two recorder-players,
' and exchanges values with other programs through the memory-mapped file MMF1. Set_Props copies
' every control value into wfp and into the slot and change fields that Timer1 reads. On each
' Timer1 tick the form reads a target position from the input slot, writes the playback position
' to the output slot, and moves to the next file once playback wraps. The handlers exit early
' while EventsAreEnabled is false.
Imports System.ComponentModel

Public Class Form1
	
	''' <summary>
	''' rp and RecPlay are separate RecPlayer instances: rp runs from form load until the form
	''' closes, while RecPlay follows chk_RecPlay.
	''' </summary>
	Dim rp As RecPlayer = New RecPlayer
	Friend wfp As WaveFilePlayer = New WaveFilePlayer
	Dim swp As SineWavePlayer = New SineWavePlayer
	Dim RecPlay As RecPlayer = New RecPlayer
	
	''' <summary>
	''' Slot numbers index 4-byte Single values in MMF1, so slot 3 is at byte offset 12. A negative
	''' slot turns that exchange off in Timer1.
	''' </summary>
	Dim Slot_Input As Integer
	Dim Slot_Output As Integer
	Dim Slot_Change As Integer
	Dim ChangeFile As Boolean	
	Dim ChangeRandom As Boolean	

	Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Load_INI runs before Set_Props, so wfp and the slot fields take the saved settings
		' before either timer first ticks.
		Load_INI()
		Set_Props()
		Timer1.Start()
		Timer2.Start()
		rp.Start()
	End Sub
	
	Private Sub Form_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.FormClosing
		rp.Stop() ' close the recorder and player
	End Sub	
	
	Private Sub chk_RecPlay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_RecPlay.CheckedChanged
		If Not EventsAreEnabled Then Exit Sub
		If chk_RecPlay.Checked Then
			RecPlay.Start()
		Else
			RecPlay.Stop()
		End If
	End Sub
	
	Private Sub chk_SineWave_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_SineWave.CheckedChanged
		If Not EventsAreEnabled Then Exit Sub
		If chk_SineWave.Checked Then
			swp.PlayStart()
		Else
			swp.PlayStop()
		End If
	End Sub	
	
	Private Sub chk_Play_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Play.CheckedChanged
		If Not EventsAreEnabled Then Exit Sub
		If chk_Play.Checked Then
			wfp.PlayStart()
		Else
			wfp.PlayStop()
		End If
	End Sub

	Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		Dim TempValue As Single
		
		wfp.TimedUpdate()
		UpdateWavePositionBar()
		If Slot_Input >= 0 Then
			' The shared value is expected in the range 500 to 2500 and is mapped to 0..1. For
			' example, 1500 gives (1500-500)/2000 = 0.5, which sets the position bar to 5000.
			' Values outside the range are clamped to 0 or 1.
			TempValue = MemoryMappedFiles.MMF1.ReadSingle(Slot_Input * 4)
			TempValue = (TempValue - 500) / 2000
			If TempValue > 1 Then TempValue = 1
			If TempValue < 0 Then TempValue = 0	
			tk_Position.Value = CInt(TempValue * 10000)
			' Set_DesiredPos is called here because setting tk_Position.Value from code does not
			' raise its Scroll handler.
			Set_DesiredPos()
		End If
		
		If Slot_Output >= 0 Then
			TempValue = wfp.PositionNormalized
			' This is the reverse of the input mapping, so a position of 0.25 is written as
			' 0.25*2000+500 = 1000.
			TempValue = TempValue * 2000 + 500
			MemoryMappedFiles.MMF1.WriteSingle(Slot_Output * 4, TempValue)
		End If

		
		' The Static flag keeps its value between ticks. The next file is opened only after the
		' position has passed 0.1 and then dropped below 0.05, which means playback has wrapped
		' back to the start. Without the first step, a file that has just opened at position 0
		' would switch again at once.
		Static ChangeIsMidWay As Boolean
		If ChangeFile Then
			If ChangeIsMidWay Then
				' playing; ready to change to next file
				If wfp.PositionNormalized < 0.05 Then
					ChangeIsMidWay = False
					OpenNextFile()
				End If
			Else
				If wfp.PositionNormalized > 0.1 Then ChangeIsMidWay = True
			End If
		End If
	End Sub
	
	Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
		' Timer2 only shows the player's buffer statistics and does not change any state.
		Label_Samples.Text = wfp.GetBufferSamplesCount.ToString
		Label_Time.Text = wfp.GetBufferFillTimeMicrosec.ToString
	End Sub

	Friend Sub UpdateWavePositionBar()
		Module_FillBars.FillPictureBoxVertical(pBox1, wfp.PositionNormalized, Color.MintCream, Color.Orange, 0)
	End Sub

	Private Sub Properties_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
										chk_Follow.LostFocus, _
										chk_Looping.LostFocus, _
										chk_Stereo.LostFocus, _
										chk_Change.LostFocus, _
										chk_Random.LostFocus, _
										txt_OutDevice.LostFocus, _
										txt_SlotIn.LostFocus, _
										txt_SlotOut.LostFocus, _
										txt_SlotChange.LostFocus, _
										tk_Position.LostFocus, _
										txt_ResponseSpeed.LostFocus, _
										txt_Margin.LostFocus, _
										txt_MaxSpeedUP.LostFocus, _
										txt_MaxSpeedDW.LostFocus, _
										tk_Pan.LostFocus, _
										tk_VolumeUP.LostFocus, _
										tk_VolumeDW.LostFocus
										
		' The settings are saved whenever focus leaves any of these controls, so edits survive
		' even if the form is closed abruptly.
		Save_INI()
	End Sub	
	
	Private Sub txt_SlotIn_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SlotIn.TextChanged
		If Not EventsAreEnabled Then Exit Sub
		Set_Props()
	End Sub
	Private Sub txt_SlotOut_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SlotOut.TextChanged
		If Not EventsAreEnabled Then Exit Sub
		Set_Props()
	End Sub
	Private Sub txt_SlotChange_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SlotChange.TextChanged
		If Not EventsAreEnabled Then Exit Sub
		Set_Props()
	End Sub	
	
	Private Sub tk_Position_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tk_Position.Scroll
		If Not EventsAreEnabled Then Exit Sub
		Set_DesiredPos()
	End Sub	
	
	Private Sub txt_ResponseSpeed_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ResponseSpeed.TextChanged
		If Not EventsAreEnabled Then Exit Sub
		Set_Props()
	End Sub
	Private Sub txt_Margin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Margin.TextChanged
		If Not EventsAreEnabled Then Exit Sub
		Set_Props()
	End Sub
	Private Sub txt_MaxSpeedUP_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_MaxSpeedUP.TextChanged
		If Not EventsAreEnabled Then Exit Sub
		Set_Props()
	End Sub
	
	Private Sub txt_MaxSpeedDW_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_MaxSpeedDW.TextChanged
		If Not EventsAreEnabled Then Exit Sub
		Set_Props()
	End Sub
	
	Private Sub chk_Follow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Follow.CheckedChanged
		If Not EventsAreEnabled Then Exit Sub
		Set_Props()
	End Sub
	Private Sub chk_Loop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Looping.CheckedChanged
		If Not EventsAreEnabled Then Exit Sub
		Set_Props()
	End Sub
	Private Sub chk_Change_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Change.CheckedChanged
		If Not EventsAreEnabled Then Exit Sub
		Set_Props()
	End Sub
	Private Sub chk_Random_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Random.CheckedChanged
		If Not EventsAreEnabled Then Exit Sub
		Set_Props()
	End Sub
	Private Sub txt_OutDevice_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OutDevice.TextChanged
		If Not EventsAreEnabled Then Exit Sub
		Dim MaxDevice As Integer = WaveLib.WaveOutPlayer.DeviceCount
		' The device index is clamped to the last valid device. With 2 devices, typing 5 sets the
		' box to 1.
		If txt_OutDevice.NumericValueInteger >= MaxDevice Then txt_OutDevice.NumericValueInteger = MaxDevice - 1
		wfp.SetOutDevice(txt_OutDevice.NumericValueInteger)
		' Playback is restarted when Play is checked so that the player opens the newly chosen
		' device.
		If chk_Play.Checked Then wfp.PlayStart()
	End Sub	
	
	Private Sub chk_Stereo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Stereo.CheckedChanged
		If Not EventsAreEnabled Then Exit Sub
		Set_Props()
	End Sub
	Private Sub tk_Pan_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tk_Pan.Scroll
		If Not EventsAreEnabled Then Exit Sub
		Set_Props()
	End Sub
	Private Sub tk_VolumeUP_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tk_VolumeUP.Scroll
		If Not EventsAreEnabled Then Exit Sub
		Set_Props()
	End Sub
	
	Private Sub tk_VolumeDW_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tk_VolumeDW.Scroll
		If Not EventsAreEnabled Then Exit Sub
		Set_Props()
	End Sub
	Private Sub Set_Props()
		With wfp
			' Trackbar values are divided by 10000. Pan is also shifted by -0.5, so a pan value of
			' 2500 becomes -0.25 and 5000 becomes 0.
			.DesiredPos = tk_Position.Value / 10000
			.SetResponseSpeed(txt_ResponseSpeed.NumericValueInteger)
			.SetMargin(txt_Margin.NumericValueInteger)
			.SetMaxSpeedUP(txt_MaxSpeedUP.NumericValue)
			.SetMaxSpeedDW(txt_MaxSpeedDW.NumericValue)
			.SetFollow(chk_Follow.Checked)
			.SetLooping(chk_Looping.Checked)
			.SetStereo(chk_Stereo.Checked)
			.Pan = tk_Pan.Value / 10000 - 0.5
			.VolumeUP = tk_VolumeUP.Value / 10000
			.VolumeDW = tk_VolumeDW.Value / 10000
		End With
		
		' These cached values are what Timer1 and OpenNextFile read, so they only change when
		' Set_Props runs.
		Slot_Input = txt_SlotIn.NumericValueInteger
		Slot_Output = txt_SlotOut.NumericValueInteger
		Slot_Change = txt_SlotChange.NumericValueInteger
		ChangeFile = chk_Change.Checked
		ChangeRandom = chk_Random.Checked

		' control the enabling of controls
		chk_Random.Enabled = chk_Change.Checked
		tk_Pan.Enabled = chk_Stereo.Checked
		lbl_Pan1.Visible = chk_Stereo.Checked
		lbl_Pan2.Visible = chk_Stereo.Checked
		txt_Margin.Enabled = chk_Follow.Checked
	End Sub

	Private Sub Set_DesiredPos()
		' The same trackbar value is used both ways: raw as the sine frequency, and scaled to 0..1
		' as the wave file's target position.
		swp.Frequency = tk_Position.Value
		wfp.DesiredPos = tk_Position.Value / 10000
	End Sub

#Region "Wave file"

	Private Sub cmb_WaveFiles_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_WaveFiles.DropDown
		' The file list is read again each time the drop-down opens. Only file names are shown,
		' and the current file is then reselected.
		ReadWaveFileNames()
		If WaveFileNames Is Nothing Then Exit Sub
		cmb_WaveFiles.Items.Clear()
		Dim TempFullName As String
		For Each TempFullName In WaveFileNames
			cmb_WaveFiles.Items.Add(My.Computer.FileSystem.GetName(TempFullName))
		Next
		Dim FileName As String = wfp.FileName
		Combo_SetIndex_FromString(cmb_WaveFiles, FileName)
	End Sub
	
	Private Sub cmb_WaveFiles_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_WaveFiles.DropDownClosed
		' The chosen name is handed to the player, and playback restarts if Play is checked.
		wfp.FileName = cmb_WaveFiles.Text
		If chk_Play.Checked Then wfp.PlayStart()
	End Sub
	
	Private Sub cmb_WaveFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_WaveFiles.SelectedIndexChanged
		If Not EventsAreEnabled Then Exit Sub
		If cmb_WaveFiles.SelectedIndex < 0 Then Exit Sub
		Save_INI()
	End Sub	
	
	Private Sub OpenNextFile()
		' INDEX stays -1 if the current name is not in the list, so the +1 below picks the first
		' file.
		Dim INDEX As Integer = -1
		ReadWaveFileNames()
		' If there are no files, the current file keeps playing.
		If WaveFileNames.Count = 0 Then Exit Sub
		If ChangeRandom Then
			' CInt rounds, so with 3 files the expression Rnd()*2 gives 0, 1 or 2. The end indexes
			' come up only about half as often as the middle one.
			INDEX = CInt(Rnd() * (WaveFileNames.Count - 1))
		Else
			For Each ELEM As String In WaveFileNames
				If cmb_WaveFiles.Text = My.Computer.FileSystem.GetName(ELEM) Then INDEX = WaveFileNames.IndexOf(ELEM)
			Next
			INDEX += 1
			' The index wraps past the end. With 3 files and the current file at index 2, INDEX
			' becomes 3 and is reset to 0.
			If INDEX >= WaveFileNames.Count Then  INDEX = 0
		End If
		
		Dim FileName As String = My.Computer.FileSystem.GetName(WaveFileNames.Item(INDEX))
		' The combo box is updated first so that its Text matches the new file, and the next
		' sequential search starts from it.
		Combo_Init(cmb_WaveFiles, FileName)
		wfp.FileName = FileName
		wfp.PlayStart()
	End Sub

#End Region	
	
End Class
	
