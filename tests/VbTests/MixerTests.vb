Imports System.Reflection
Imports System.Runtime.InteropServices

Public Class MixerTests

    ''' <summary>
    ''' The type is looked up by name so that its non-public members can be reached through
    ''' reflection.
    ''' </summary>
    Private Shared ReadOnly MixerModule As Type = Assembly.Load("MixerVbNet").GetType("MixerVbNet.Mixer")

    ''' <summary>
    ''' What the mixer holds for one of the controls MixerInit found (a public CTRL_ field).
    ''' </summary>
    Private Shared Function Reading(ByVal control As String) As Integer
        ' Reads the named public static field and passes it to the non-public static
        ' GetVolumeMono.
        Return CInt(MixerModule.GetMethod("GetVolumeMono", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, New Object() {MixerModule.GetField(control).GetValue(Nothing)}))
    End Function

    <Fact>
    Public Sub MixerInitFindsTheLinesAndTheSettersReachThem()
        ' MixerInit(0) must succeed before the setters are used, and MixerEnd in Finally ends the
        ' session even when an assertion fails.
        Assert.True(MixerVbNet.Mixer.MixerInit(0))
        Try
            MixerVbNet.Mixer.Mixer_SetMasterVolume(40)
            Assert.Equal(40, MixerVbNet.Mixer.Mixer_GetMasterVolume())
            ' The mute set through Mixer shows both in the master-mute control's reading and
            ' through AudioMixer's main mute.
            MixerVbNet.Mixer.Mixer_SetMasterMute(1)
            Assert.Equal(1, Reading("CTRL_Master_Mute"))
            Assert.True(MixerVbNet.AudioMixer.Mixer_GetMainMute())
            MixerVbNet.Mixer.Mixer_SetMasterMute(0)
        Finally
            MixerVbNet.Mixer.MixerEnd()
        End Try
    End Sub

    <Fact>
    Public Sub TheRecordingSourceIsSelectedByNumber()
        Assert.True(MixerVbNet.Mixer.MixerInit(0))
        Try
            Dim items(2) As Integer
            ' The array is pinned so the native call can write into it at a fixed address;
            ' cbDetails 4 is the size of one Integer, and item is the control's number of entries.
            Dim pin As GCHandle = GCHandle.Alloc(items, GCHandleType.Pinned)
            Dim d As New MixerVbNet.Mixer.MIXERCONTROLDETAILS With {.dwControlID = MixerVbNet.Mixer.CTRL_RecMux.dwControlID, .cChannels = 1,
                .item = MixerVbNet.Mixer.CTRL_RecMux.cMultipleItems, .cbDetails = 4, .paDetails = pin.AddrOfPinnedObject()}
            MixerVbNet.Mixer.SelectMuxInput_LineIn()
            MixerVbNet.Mixer.mixerGetControlDetails(MixerVbNet.Mixer.hmixer, d, 0)
            ' After Line-In is selected, only the third of the three entries reads 1.
            Assert.Equal(New Integer() {0, 0, 1}, items)
            pin.Free()
        Finally
            MixerVbNet.Mixer.MixerEnd()
        End Try
    End Sub

    <Fact>
    Public Sub TheMeterShowsThePeakOfWhatIsPlaying()
        Dim player As Type = Assembly.Load("AudioInOut").GetType("Audio_InOut.Player")
        Assert.True(MixerVbNet.Mixer.MixerInit(0))
        player.GetMethod("PlayerStart", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, Nothing)
        Try
            ' The 300 ms pause lets playback reach the meter before it is read.
            Threading.Thread.Sleep(300)
            ' 027 plays its sine at -20 dBFS: a peak of 3277.
            Assert.InRange(MixerVbNet.Mixer.Mixer_GetMeterValue(), 3270, 3277)
        Finally
            player.GetMethod("PlayerStop", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, Nothing)
            MixerVbNet.Mixer.MixerEnd()
        End Try
    End Sub

    <Fact>
    Public Sub MainVolumeAndMuteAreTheSpeakersOnes()
        MixerVbNet.AudioMixer.Mixer_SetMainVolume(75)
        Assert.Equal(75, MixerVbNet.AudioMixer.Mixer_GetMainVolume())
        Assert.True(MixerVbNet.Mixer.MixerInit(0))
        ' A volume set through AudioMixer reads back as the Mixer master volume, so both refer to
        ' the same line.
        Assert.Equal(75, MixerVbNet.Mixer.Mixer_GetMasterVolume())
        MixerVbNet.Mixer.MixerEnd()
        ' The step is 1% of the level per unit of delta, at least 1.
        MixerVbNet.AudioMixer.Mixer_ChangeMainVolume(4)
        ' From 75, each unit steps 0.75, so +4 gives 75 + 3 = 78.
        Assert.Equal(78, MixerVbNet.AudioMixer.Mixer_GetMainVolume())
        MixerVbNet.AudioMixer.Mixer_ChangeMainVolume(-200)
        ' From 78, −200 × 0.78 goes far below zero and clamps to 0.
        Assert.Equal(0, MixerVbNet.AudioMixer.Mixer_GetMainVolume())
        MixerVbNet.AudioMixer.Mixer_ChangeMainVolume(-1)
        ' At 0 the step would be 0, so the minimum step of 1 applies and the result clamps to 0
        ' again.
        Assert.Equal(0, MixerVbNet.AudioMixer.Mixer_GetMainVolume())
        MixerVbNet.AudioMixer.Mixer_SetMainMute(True)
        Assert.True(MixerVbNet.AudioMixer.Mixer_GetMainMute())
        MixerVbNet.AudioMixer.Mixer_ToggleMainMute()
        Assert.False(MixerVbNet.AudioMixer.Mixer_GetMainMute())
        MixerVbNet.AudioMixer.Mixer_SetApplicationVolumeToMax()
        ' Setting the application volume to its maximum also brings the main volume to 100.
        Assert.Equal(100, MixerVbNet.AudioMixer.Mixer_GetMainVolume())
    End Sub

End Class
