Imports System.Reflection

Public Class WaveInOutTests

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>
    ''' Shows the program's own Form1 (the My.Forms instance its modules use), so its Load runs.
    ''' What the wave-out devices play goes to capture.
    ''' </summary>
    Private Shared Function OpenForm(ByVal capture As String, Optional ByVal keepSettings As Boolean = False) As Form
        Environment.SetEnvironmentVariable("WINMM_WAVEOUT_FILE", capture)
        Dim program As Assembly = Assembly.Load("WaveInOutVBNet")
        If Not keepSettings Then IO.File.Delete(IO.Path.Combine(IO.Path.GetDirectoryName(program.Location), "WaveInOutVBNet_INI.txt"))
        Dim forms As Object = program.GetType("WaveInOut_VBNet.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Dim f As Form = CType(forms.GetType().GetProperty("Form1").GetValue(forms), Form)
        f.Show()
        Return f
    End Function

    Private Shared Function Ctl(ByVal f As Form, ByVal name As String) As Object
        Return f.GetType().GetProperty(name, Flags).GetValue(f)
    End Function

    Private Shared Function Field(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType().GetField(name, Flags).GetValue(o)
    End Function

    Private Shared Sub Raise(ByVal f As Form, ByVal handler As String)
        f.GetType().GetMethod(handler, Flags).Invoke(f, New Object() {f, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Rising zero crossings a second in what was played, silent buffers left out.
    ''' </summary>
    Private Shared Function Pitch(ByVal capture As String, ByVal rate As Integer) As Double
        Environment.SetEnvironmentVariable("WINMM_WAVEOUT_FILE", Nothing)
        Dim b() As Byte = IO.File.ReadAllBytes(capture)
        IO.File.Delete(capture)
        Dim rising, count As Integer
        For start As Integer = 0 To b.Length - 2048 Step 2048
            Dim s(1023) As Short
            Buffer.BlockCopy(b, start, s, 0, 2048)
            If Array.TrueForAll(s, Function(v) v = 0) Then Continue For
            count += s.Length
            For i As Integer = 1 To s.Length - 1
                If s(i - 1) < 0 AndAlso s(i) >= 0 Then rising += 1
            Next
        Next
        Return rising * rate / count
    End Function

    <Fact>
    Public Sub PlaysTheRecordingFromStartAndWithRecordPlay()
        Dim capture As String = IO.Path.GetTempFileName()
        Environment.SetEnvironmentVariable("WINMM_WAVEIN", "tone:440")
        Dim f As Form = OpenForm(capture)
        Try
            Ctl(f, "chk_RecPlay").Checked = True
            Assert.NotNull(Field(Field(f, "RecPlay"), "player"))
            Threading.Thread.Sleep(500)
            Ctl(f, "chk_RecPlay").Checked = False
            Assert.Null(Field(Field(f, "RecPlay"), "player"))
        Finally
            f.Close()
            Environment.SetEnvironmentVariable("WINMM_WAVEIN", Nothing)
        End Try
        Assert.Null(Field(Field(f, "rp"), "player"))
        Assert.InRange(Pitch(capture, 44100), 420, 460)
    End Sub

    <Fact>
    Public Sub SineWavePlaysThePositionSliderValue()
        Dim capture As String = IO.Path.GetTempFileName()
        Dim f As Form = OpenForm(capture)
        Try
            Ctl(f, "tk_Position").Value = 3000
            Raise(f, "tk_Position_Scroll")
            Assert.Equal(0.3, CDbl(Field(f, "wfp").DesiredPos))
            Ctl(f, "chk_SineWave").Checked = True
            Threading.Thread.Sleep(500)
            Ctl(f, "chk_SineWave").Checked = False
        Finally
            f.Close()
        End Try
        Assert.InRange(Pitch(capture, 44100), 2900, 3100)
    End Sub

    <Fact>
    Public Sub PlaysTheChosenWaveFileTowardThePosition()
        Dim capture As String = IO.Path.GetTempFileName()
        Dim f As Form = OpenForm(capture)
        Dim wfp As Object = Field(f, "wfp")
        Try
            Dim combo As ComboBox = CType(Ctl(f, "cmb_WaveFiles"), ComboBox)
            Raise(f, "cmb_WaveFiles_DropDown")
            Assert.Contains("sweep.wav", combo.Items.Cast(Of String)())
            combo.SelectedIndex = combo.Items.IndexOf("tone440.wav")
            Raise(f, "cmb_WaveFiles_DropDownClosed")
            Ctl(f, "chk_Follow").Checked = False
            Ctl(f, "chk_Play").Checked = True
            Threading.Thread.Sleep(500)
            Ctl(f, "chk_Play").Checked = False
            Environment.SetEnvironmentVariable("WINMM_WAVEOUT_FILE", Nothing)
            Ctl(f, "chk_Follow").Checked = True
            Ctl(f, "tk_Position").Value = 5000
            Raise(f, "tk_Position_Scroll")
            Ctl(f, "chk_Play").Checked = True
            For i As Integer = 1 To 15
                Threading.Thread.Sleep(100)
                Raise(f, "Timer1_Tick")
            Next
            Assert.InRange(CDbl(wfp.PositionNormalized), 0.45, 0.55)
            Dim bar As Bitmap = CType(Ctl(f, "pBox1").Image, Bitmap)
            Assert.Equal(Color.Orange.ToArgb(), bar.GetPixel(5, bar.Height - 2).ToArgb())
            Assert.Equal(Color.MintCream.ToArgb(), bar.GetPixel(5, 1).ToArgb())
            Raise(f, "Timer2_Tick")
            Assert.Equal("2048", Ctl(f, "Label_Samples").Text)
            Ctl(f, "chk_Play").Checked = False
        Finally
            f.Close()
        End Try
        Assert.InRange(Pitch(capture, 22050), 420, 460)
    End Sub

    <Fact>
    Public Sub PropertyControlsReachThePlayerAndAreSavedForTheNextStart()
        Dim f As Form = OpenForm(Nothing)
        Try
            Ctl(f, "txt_ResponseSpeed").Text = "7"
            Ctl(f, "chk_Follow").Checked = False
            Assert.Equal(7, Field(Field(f, "wfp"), "ResponseSpeed"))
            Assert.False(Ctl(f, "txt_Margin").Enabled)
            Ctl(f, "txt_OutDevice").Text = "5"
            Assert.Equal("0", Ctl(f, "txt_OutDevice").Text)
            Assert.Equal(0, Field(Field(f, "wfp"), "OutDevice"))
            Raise(f, "Properties_LostFocus")
        Finally
            f.Close()
        End Try
        f = OpenForm(Nothing, True)
        Try
            Assert.Equal("7", Ctl(f, "txt_ResponseSpeed").Text)
            Assert.Equal(7, Field(Field(f, "wfp"), "ResponseSpeed"))
            Assert.False(Field(Field(f, "wfp"), "Follow"))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SlotsAndTheChangeToTheNextFileRunOnTimer1()
        Dim f As Form = OpenForm(Nothing)
        ' The slots as another part reaches them: 020's PribevelSlots.
        Dim slots As Object = GetType(Test_Internet.Form1).Assembly.GetType("Test_Internet.Module_Slots").GetField("Slots", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Try
            Ctl(f, "txt_SlotIn").Text = "5"
            Ctl(f, "txt_SlotOut").Text = "6"
            slots.GetType().GetMethod("WriteSlot", Flags).Invoke(slots, New Object() {5, 1500.0F})
            Raise(f, "Timer1_Tick")
            Assert.Equal(5000, Ctl(f, "tk_Position").Value)
            Assert.Equal(500.0F, slots.GetType().GetMethod("ReadSlot", Flags).Invoke(slots, New Object() {6}))
            Ctl(f, "txt_SlotIn").Text = "-1"
            Ctl(f, "chk_Follow").Checked = False
            Ctl(f, "chk_Change").Checked = True
            Dim combo As ComboBox = CType(Ctl(f, "cmb_WaveFiles"), ComboBox)
            Raise(f, "cmb_WaveFiles_DropDown")
            combo.SelectedIndex = combo.Items.IndexOf("tone440.wav")
            Dim nextFile As Object = combo.Items((combo.SelectedIndex + 1) Mod combo.Items.Count)
            Raise(f, "cmb_WaveFiles_DropDownClosed")
            Ctl(f, "chk_Play").Checked = True
            For i As Integer = 1 To 25
                Threading.Thread.Sleep(100)
                Raise(f, "Timer1_Tick")
                If combo.Text <> "tone440.wav" Then Exit For
            Next
            Assert.Equal(nextFile, combo.Text)
            Assert.Equal(nextFile, Field(f, "wfp").FileName)
            Ctl(f, "chk_Play").Checked = False
        Finally
            f.Close()
        End Try
    End Sub

End Class
