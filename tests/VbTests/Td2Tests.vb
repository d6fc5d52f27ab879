Imports System.IO

Public Class Td2Tests

    ''' <summary>A one-second 440 Hz mono WAV file.</summary>
    Private Shared Sub WriteWav(ByVal path As String)
        Using w As New BinaryWriter(File.Create(path))
            ' 22050 samples at 22050 Hz make one second. The RIFF size is the 36 bytes of header
            ' after it plus 2 bytes per 16-bit sample.
            Dim n As Integer = 22050
            w.Write(Text.Encoding.ASCII.GetBytes("RIFF")) : w.Write(36 + n * 2) : w.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            ' These are the format chunk fields: chunk size 16, PCM format 1, one channel, 22050
            ' Hz, byte rate 44100 (22050 × 2), block align 2 and 16 bits per sample.
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(22050) : w.Write(44100) : w.Write(CShort(2)) : w.Write(CShort(16))
            w.Write(Text.Encoding.ASCII.GetBytes("data")) : w.Write(n * 2)
            For i As Integer = 0 To n - 1
                ' An amplitude of 8000 stays well inside the 16-bit range, so CShort never
                ' overflows.
                w.Write(CShort(8000 * Math.Sin(2 * Math.PI * 440 * i / 22050)))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub WizardChecksTheFilesAndConvertsThemToMp3WithLame()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "td2_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        WriteWav(Path.Combine(dir, "a.wav")) : WriteWav(Path.Combine(dir, "b.wav"))
        Dim here As String = Environment.CurrentDirectory
        ' The program runs Lame.exe from its own folder, as its start command does
        Environment.CurrentDirectory = Path.GetDirectoryName(GetType(td2.Form1).Assembly.Location)
        Try
            Using form As New td2.Form1()
                ' One-millisecond intervals let both timers run the intro through quickly, well
                ' within the 10 seconds PumpUntil waits for step 1.
                CType(GetMember(form, "Timer1"), Timer).Interval = 1
                CType(GetMember(form, "Timer2"), Timer).Interval = 1
                form.Show()
                Dim box1 As TextBox = CType(GetMember(form, "filetxtbox1"), TextBox)
                PumpUntil(Function() box1.Visible)
                Assert.True(box1.Visible)     ' the intro ended on step 1

                ' Each refused step must show exactly one box whose text starts with the error
                ' prefix. AnswerMessages closes the box so the click can return.
                Assert.StartsWith("An error has occurred", Assert.Single(AnswerMessages(Sub() Click(form, "f2btnClick"))))   ' empty entry
                box1.Text = Path.Combine(dir, "a.wav")
                Click(form, "fileremovebtn2click")
                CType(GetMember(form, "filetxtbox2"), TextBox).Text = Path.Combine(dir, "b.mp3")
                Assert.StartsWith("An error has occurred", Assert.Single(AnswerMessages(Sub() Click(form, "nextbtnClick"))))   ' not a WAV
                CType(GetMember(form, "filetxtbox2"), TextBox).Text = Path.Combine(dir, "b.wav")

                Click(form, "nextbtnClick")
                Assert.True(CType(GetMember(form, "destgroupbox"), GroupBox).Visible)
                ' The destination defaults to the folder of the chosen files. The preset text
                ' changes with the quality radio button.
                Assert.Equal(dir, CType(GetMember(form, "destfolder"), TextBox).Text)
                Assert.Equal("--preset standard ", GetMember(form, "preset"))
                CType(GetMember(form, "rhigh"), RadioButton).Checked = True
                Assert.Equal("--preset extreme ", GetMember(form, "preset"))
                Click(form, "previousbtnClick")
                Assert.True(box1.Visible)
                ' From step 1, two Next clicks reach the summary, where l2 lists the second file
                ' with its number.
                Click(form, "nextbtnClick") : Click(form, "nextbtnClick")
                Assert.Equal("(2) b.wav", CType(GetMember(form, "l2"), Label).Text)

                Click(form, "convertbtnclick")
                Assert.Equal("Conversion completed successfully", CType(GetMember(form, "lT"), Label).Text)
                For Each name As String In {"a.mp3", "b.mp3"}
                    Dim mp3 As Byte() = File.ReadAllBytes(Path.Combine(dir, name))
                    Assert.True(mp3.Length > 1000)
                    ' A valid MP3 starts either with an ID3 tag or with a frame sync: byte 0xFF,
                    ' then a byte whose top three bits are set.
                    Assert.True((mp3(0) = &HFF AndAlso (mp3(1) And &HE0) = &HE0) OrElse Text.Encoding.ASCII.GetString(mp3, 0, 3) = "ID3")
                Next
            End Using
        Finally
            ' The working directory is shared by the whole process, so it is restored even when an
            ' assertion fails.
            Environment.CurrentDirectory = here
        End Try
    End Sub

End Class
