Imports System.IO
Imports System.Reflection

Public Class TestInternetGaldaVelTests

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
    Private Shared ReadOnly TI As Assembly = GetType(Test_Internet.Form1).Assembly

    ''' <summary>
    ''' This looks up the name once on the object's own type and prefers a property to a field,
    ''' unlike GetMember, which walks the base types. If neither is found, GetField returns Nothing
    ''' and the GetValue call fails.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim p As PropertyInfo = o.GetType().GetProperty(name, Flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType().GetField(name, Flags).GetValue(o)
    End Function

    ' The part's My.Forms.Form1, the instance its Load_INI and Save_INI work on.
    Private Shared Function DefaultForm(ByVal a As Assembly, ByVal ns As String) As Form
        ' My.Forms creates Form1 on first access and returns that same instance afterwards, so the
        ' test shows the very form that the INI routines read and write.
        Dim forms As Object = a.GetType(ns & ".My.MyProject").GetProperty("Forms", Flags).GetValue(Nothing)
        Return CType(Member(forms, "Form1"), Form)
    End Function

    Private Shared Sub SetTestHost(ByVal host As String)
        ' Changes the TestHost setting of the part's default settings object in memory. The
        ' power-cycle test switches it between a reachable host and one that never resolves.
        CType(TI.GetType("Test_Internet.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.SettingsBase)("TestHost") = host
    End Sub

    Private Shared Function ReadSlot(ByVal slot As Integer) As Single
        ' Slots is a shared field of Module_Slots. Its ReadSlot method is invoked reflectively and
        ' the result is converted to Single.
        Dim slots As Object = TI.GetType("Test_Internet.Module_Slots").GetField("Slots", Flags).GetValue(Nothing)
        Return CSng(slots.GetType().GetMethod("ReadSlot", Flags).Invoke(slots, New Object() {slot}))
    End Function

    <Fact>
    Public Sub TestInternetLoadsTitleParamsAndRouterSlotAndSavesOnClose()
        Dim ini As String = Path.Combine(Application.StartupPath, "TestInternet_INI.txt")
        ' The values are padded after the equals sign, as the part itself writes them, so loading
        ' must trim them to get slot 7 and 5 seconds.
        File.WriteAllLines(ini, {"Slot_RouterEnable=  7", "NetKO_Seconds=  5"})
        SetTestHost("localhost")
        Dim f As Form = DefaultForm(TI, "Test_Internet")
        f.Show()
        Assert.Equal("TestInternet - V1.0", f.Text)
        Assert.Equal(5, CInt(Member(f, "TestNetKO_Seconds")))
        ' Loading sets the configured slot, 7, to 1000.
        Assert.Equal(1000.0F, ReadSlot(7))
        ' Typing into the box updates the backing field at once, and closing the form writes it to
        ' the INI in the padded layout.
        CType(Member(f, "Txt_RouterDisable_Seconds"), TextBox).Text = "4"
        Assert.Equal(4, CInt(Member(f, "RouterDisable_Seconds")))
        f.Close()
        Assert.Contains("Disable_Seconds=       4", File.ReadAllText(ini))
    End Sub

    <Fact>
    Public Sub TestInternetPowerCyclesTheSlotAfterFailedSecondsAndLogsReconnection()
        Using f As New Test_Internet.Form1()
            CType(Member(f, "Txt_RouterEnable_Slot"), TextBox).Text = "9"
            CType(Member(f, "Txt_TestNetKO_Seconds"), TextBox).Text = "1"
            CType(Member(f, "Txt_RouterDisable_Seconds"), TextBox).Text = "1"
            Dim log As TextBox = CType(Member(f, "TextBox1"), TextBox)
            ' Timer1_Tick is invoked directly, so each step of the test is exactly one tick and
            ' never waits on the timer.
            Dim tick As Action = Sub() f.GetType().GetMethod("Timer1_Tick", Flags).Invoke(f, New Object() {f, EventArgs.Empty})
            f.GetType().GetMethod("EnableRouter", Flags).Invoke(f, Nothing)
            ' The .invalid top-level domain is reserved and never resolves, so the following ticks
            ' see the network as down.
            SetTestHost("router-test.invalid")
            ' With a one-second failure limit, the first failing tick logs nothing. The second one
            ' power-cycles the slot and logs that the router was disabled.
            tick()
            Assert.Equal("", log.Text)
            Dim sawZero As Boolean, done As Boolean
            ' A background thread polls slot 9 during the second tick. The slot drops to 0 and
            ' returns to 1000 inside that tick, so a read made afterwards could not see the 0.
            Dim watch As New Threading.Thread(Sub()
                                                  Do Until done
                                                      If ReadSlot(9) = 0 Then sawZero = True
                                                  Loop
                                              End Sub)
            watch.Start()
            tick()
            ' The flag is set only after the tick returns. Join is bounded to 5 seconds, so a
            ' poller that does not stop fails the test instead of hanging it.
            done = True
            Assert.True(watch.Join(5000))
            Assert.True(sawZero)
            Assert.Equal(1000.0F, ReadSlot(9))
            Assert.StartsWith("Router disabled ", log.Text)
            ' Once the host is reachable again, the next tick logs the reconnection after the
            ' earlier disable message.
            SetTestHost("localhost")
            tick()
            Assert.Contains("Router connected ", log.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TestInternetKeepsAParamBeyondIntegerRangeAndTakesTheOthers()
        Using f As New Test_Internet.Form1()
            ' A value beyond Integer range is not taken, and the slot keeps 100. The next field
            ' still takes its new value, 7.
            CType(Member(f, "Txt_RouterEnable_Slot"), TextBox).Text = "99999999999"
            CType(Member(f, "Txt_TestNetKO_Seconds"), TextBox).Text = "7"
            Assert.Equal(100, CInt(Member(f, "RouterEnable_Slot")))
            Assert.Equal(7, CInt(Member(f, "TestNetKO_Seconds")))
        End Using
    End Sub

    <Fact>
    Public Sub GaldaVelLoadsTitleAndSavedValuesAndSavesOnClose()
        Dim ini As String = Path.Combine(Application.StartupPath, "GaldaVel_INI.txt")
        ' NumLines comes back as the combo box text. A value typed into SampleFreq is saved on
        ' close, padded to the same column as the other entries.
        File.WriteAllLines(ini, {"LowPass=  100", "NumLines=  8"})
        Dim f As Form = DefaultForm(GetType(GaldaVel.Form1).Assembly, "GaldaVel")
        f.Show()
        Assert.Equal("GaldaVel - V1.0", f.Text)
        Assert.Equal("100", CType(Member(f, "txt_LowPass"), TextBox).Text)
        Assert.Equal("8", CType(Member(f, "cmb_NumLines"), ComboBox).Text)
        CType(Member(f, "txt_SampleFreq"), TextBox).Text = "1000"
        f.Close()
        Assert.Contains("SampleFreq=            1000", File.ReadAllText(ini))
    End Sub

    <Fact>
    Public Sub GaldaVelWritesTheBandPassTable()
        Using f As New GaldaVel.Form1()
            CType(Member(f, "txt_HiPass"), TextBox).Text = "50"
            CType(Member(f, "txt_LowPass"), TextBox).Text = "100"
            CType(Member(f, "cmb_NumLines"), ComboBox).Text = "8"
            ' The handler writes into Custom_Tables under the start-up path, so the folder must
            ' exist before the click.
            Directory.CreateDirectory(Path.Combine(Application.StartupPath, "Custom_Tables"))
            f.GetType().GetMethod("btn_WriteFile_Click", Flags).Invoke(f, New Object() {f, EventArgs.Empty})
            Dim lines() As String = File.ReadAllLines(Path.Combine(Application.StartupPath, "Custom_Tables", "xxxxx_CUSTOM-TABLE.txt"))
            ' The header row holds #, the line count 8 and 500. If the nine rows step evenly from
            ' 0 to 250.00 at row 8, they are 31.25 apart, which puts rows 2 and 3 (62.5 and 93.75)
            ' inside the 50–100 band: the only two rows marked 1.00.
            Assert.Equal("#" & vbTab & "8" & vbTab & "500", lines(0))
            Assert.Equal({"0.00", "0.00", "1.00", "1.00", "0.00", "0.00", "0.00", "0.00", "0.00"}, lines.Skip(1).Select(Function(l) l.Split(vbTab(0))(2)))
            Assert.Equal("8" & vbTab & "250.00" & vbTab & "0.00", lines(9))
        End Using
    End Sub

End Class
