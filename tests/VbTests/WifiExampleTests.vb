Imports System.Diagnostics
Imports System.IO

' 004's Visual Basic program run as a process, as a user starts it; its Debug.Print lines reach the
' console through Mono's MONO_TRACE_LISTENER.
Public Class WifiExampleTests

    Private Shared Function Run(ByVal networks As String) As String
        Dim exe = Path.Combine(Path.GetDirectoryName(New Uri(GetType(WifiExampleTests).Assembly.CodeBase).LocalPath), "App.exe")
        Dim start As New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        start.EnvironmentVariables("MONO_TRACE_LISTENER") = "Console.Out"
        Dim file As String = Nothing
        If networks IsNot Nothing Then
            file = Path.GetTempFileName()
            System.IO.File.WriteAllText(file, networks)
            start.EnvironmentVariables("WLAN_NETWORKS") = file
        End If
        Using p = Process.Start(start)
            Dim output = p.StandardOutput.ReadToEnd()
            Assert.True(p.WaitForExit(30000))
            Assert.Equal(0, p.ExitCode)
            If file IsNot Nothing Then System.IO.File.Delete(file)
            Return output.Replace(vbCr, "")
        End Using
    End Function

    <Fact>
    Public Sub ListsSignalStrengthsThenNetworksAndTheirProfiles()
        Assert.Equal("RSSI: -48" & vbLf & "RSSI: -67" & vbLf & "SSID: HomeNet" & vbLf & "Name: Home" & vbLf &
                     "SSID: Cafe" & vbLf & "Name: " & vbLf,
                     Run("interface|wlan0" & vbLf & "network|HomeNet|open|-48|Home" & vbLf & "network|Cafe|wpa|-67" & vbLf))
        Assert.Equal("", Run(Nothing))
    End Sub

End Class
