Imports System.IO
Imports System.Reflection

Public Class MediaPlayerTests

    ''' <summary>028 shares its names with 058 (WindowsApplication1.Form1), so it is reached by reflection.</summary>
    Private Shared Function NewForm028() As Form
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../028_WindowsApplication1/src/bin/Debug/net48/WindowsApplication1_028.exe")
        Return CType(Activator.CreateInstance(Assembly.LoadFrom(exe).GetType("WindowsApplication1.Form1")), Form)
    End Function

    <Fact>
    Public Sub OpenPlaysTheFileInFullScreenAndThePlayerMenuDrivesIt()
        ' A folder of its own: Mono's file dialog, closed while it makes thumbnails of pictures in the
        ' folder it shows (as in a used temp folder), waits for them forever.
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "media_" & Guid.NewGuid().ToString("N"))).FullName
        Dim media As String = Path.Combine(folder, "media.mp3")
        File.WriteAllBytes(media, New Byte(999) {})
        Using form As Form = NewForm028()
            form.Show()
            Dim player As Object = GetMember(form, "player")
            Dim opd As OpenFileDialog = CType(GetMember(form, "opd"), OpenFileDialog)

            ' A cancelled file dialog leaves the player as it is
            Assert.DoesNotContain("Some error occur so can't play media", AnswerMessages(Sub() Click(form, "open_Click")))

            ' The file dialog is answered with Open and the file already in it; full screen needs it playing
            Dim openButton As Button = CType(GetMember(opd, "openSaveButton"), Button)
            opd.FileName = media
            Assert.DoesNotContain("Some error occur so can't play media", AnswerMessages(Sub() Click(form, "open_Click"), openButton))
            Assert.Equal("wmppsPlaying", GetMember(player, "playState").ToString())

            Click(form, "mpause_Click")
            Click(form, "play_Click")
            Click(form, "mstop_Click")

            Dim settings As Object = GetMember(player, "settings")
            Click(form, "mup_Click")
            Assert.Equal(60, GetMember(settings, "volume"))
            Click(form, "mdown_Click") : Click(form, "mdown_Click")
            Assert.Equal(40, GetMember(settings, "volume"))
            Click(form, "mmute_Click")
            Assert.Equal(0, GetMember(settings, "volume"))
            Click(form, "mmute_Click")
            Assert.Equal(20, GetMember(settings, "volume"))

            ' A file that is not there cannot be played
            opd.CheckFileExists = False
            opd.FileName = media & ".missing"
            Assert.Contains("Some error occur so can't play media", AnswerMessages(Sub() Click(form, "open_Click"), openButton))
        End Using
        Directory.Delete(folder, True)
    End Sub

End Class
