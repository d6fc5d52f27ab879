''' <summary>
''' Keeps the player settings in a text file beside the program, one "name = value" line per item,
''' and lists the wave files that lie beside the program.
''' </summary>
Module Module_SaveLoad

	Friend EventsAreEnabled As Boolean

	''' <summary>
	''' Full paths of the wave files beside the program, by name.
	''' </summary>
	Friend WaveFileNames As List(Of String)

	' The folder of this program's own file, also when another program hosts it.
	Friend Function ProgramFolder() As String
		Return IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
	End Function

	Private Function IniFileName() As String
		Return IO.Path.Combine(ProgramFolder(), System.Reflection.Assembly.GetExecutingAssembly().GetName().Name & "_INI.txt")
	End Function

	Private Function TabString(ByVal Name As String, ByVal Value As String) As String
		Return Name & "=" & StrDup(Math.Max(0, 22 - Name.Length), " ") & Value
	End Function

	Private Function ExtractParamName(ByRef s As String) As String
		Dim k As Integer = InStr(s, "=")
		If k = 0 Then
			ExtractParamName = Trim(s)
			s = ""
		Else
			ExtractParamName = Trim(Left(s, k - 1))
			s = Trim(Mid(s, k + 1))
		End If
	End Function

	Friend Sub Save_INI()
		Try
			Using sw As IO.StreamWriter = IO.File.CreateText(IniFileName())
				sw.WriteLine(" Program Params")
				sw.WriteLine("===========================================")
				With Form1
					sw.WriteLine(TabString("WaveFile", .cmb_WaveFiles.Text))
					sw.WriteLine(TabString("Follow", .chk_Follow.Checked.ToString))
					sw.WriteLine(TabString("Looping", .chk_Looping.Checked.ToString))
					sw.WriteLine(TabString("Stereo", .chk_Stereo.Checked.ToString))
					sw.WriteLine(TabString("Change", .chk_Change.Checked.ToString))
					sw.WriteLine(TabString("Random", .chk_Random.Checked.ToString))
					sw.WriteLine(TabString("OutDevice", .txt_OutDevice.Text))
					sw.WriteLine(TabString("SlotIn", .txt_SlotIn.Text))
					sw.WriteLine(TabString("SlotOut", .txt_SlotOut.Text))
					sw.WriteLine(TabString("SlotChange", .txt_SlotChange.Text))
					sw.WriteLine(TabString("ResponseSpeed", .txt_ResponseSpeed.Text))
					sw.WriteLine(TabString("Margin", .txt_Margin.Text))
					sw.WriteLine(TabString("MaxSpeedUP", .txt_MaxSpeedUP.Text))
					sw.WriteLine(TabString("MaxSpeedDW", .txt_MaxSpeedDW.Text))
					sw.WriteLine(TabString("Position", .tk_Position.Value.ToString))
					sw.WriteLine(TabString("Pan", .tk_Pan.Value.ToString))
					sw.WriteLine(TabString("VolumeUP", .tk_VolumeUP.Value.ToString))
					sw.WriteLine(TabString("VolumeDW", .tk_VolumeDW.Value.ToString))
				End With
			End Using
		Catch
		End Try
	End Sub

	''' <summary>
	''' Sets the controls from the saved file with events off (a line that fails is skipped), hands
	''' the file name and output device to the player, then turns events on.
	''' </summary>
	Friend Sub Load_INI()
		On Error Resume Next
		EventsAreEnabled = False
		If IO.File.Exists(IniFileName()) Then
			For Each LineString As String In IO.File.ReadAllLines(IniFileName())
				With Form1
					Select Case ExtractParamName(LineString)
						Case "WaveFile"
							If LineString <> "" Then Combo_Init(.cmb_WaveFiles, LineString)
							.wfp.FileName = LineString
						Case "Follow" : .chk_Follow.Checked = CBool(LineString)
						Case "Looping" : .chk_Looping.Checked = CBool(LineString)
						Case "Stereo" : .chk_Stereo.Checked = CBool(LineString)
						Case "Change" : .chk_Change.Checked = CBool(LineString)
						Case "Random" : .chk_Random.Checked = CBool(LineString)
						Case "OutDevice" : .txt_OutDevice.Text = LineString
						Case "SlotIn" : .txt_SlotIn.Text = LineString
						Case "SlotOut" : .txt_SlotOut.Text = LineString
						Case "SlotChange" : .txt_SlotChange.Text = LineString
						Case "ResponseSpeed" : .txt_ResponseSpeed.Text = LineString
						Case "Margin" : .txt_Margin.Text = LineString
						Case "MaxSpeedUP" : .txt_MaxSpeedUP.Text = LineString
						Case "MaxSpeedDW" : .txt_MaxSpeedDW.Text = LineString
						Case "Position" : .tk_Position.Value = CInt(Val(LineString))
						Case "Pan" : .tk_Pan.Value = CInt(Val(LineString))
						Case "VolumeUP" : .tk_VolumeUP.Value = CInt(Val(LineString))
						Case "VolumeDW" : .tk_VolumeDW.Value = CInt(Val(LineString))
					End Select
				End With
			Next
		End If
		Form1.wfp.SetOutDevice(Form1.txt_OutDevice.NumericValueInteger)
		EventsAreEnabled = True
	End Sub

	Friend Sub ReadWaveFileNames()
		WaveFileNames = New List(Of String)(IO.Directory.GetFiles(ProgramFolder(), "*.wav"))
		WaveFileNames.Sort(StringComparer.OrdinalIgnoreCase)
	End Sub

	''' <summary>
	''' Selects the item with this text; no selection when there is none.
	''' </summary>
	Friend Sub Combo_SetIndex_FromString(ByVal cmb As ComboBox, ByVal s As String)
		cmb.SelectedIndex = cmb.Items.IndexOf(s)
	End Sub

	''' <summary>
	''' Shows one item in the combo, selected. The full list is read on the next drop-down.
	''' </summary>
	Friend Sub Combo_Init(ByVal cmb As ComboBox, ByVal s As String)
		cmb.Items.Clear()
		cmb.Items.Add(s)
		cmb.SelectedIndex = 0
	End Sub

End Module
