' Lists each wireless interface the WlanClient reports, printing every BSS entry's RSSI, then each
' available network's SSID and profile name to the debug output, and beeps once all interfaces are
' done.
Imports System.Text
Imports NativeWifi

Namespace WifiExample
Friend Class Program

    <STAThread>
    Friend Shared Sub Main(ByVal args As String())
        Dim client As New WlanClient()

        ' With no interface list the program returns early, so no beep sounds.
        If client.Interfaces Is Nothing Then
            Return
        End If

        For Each wlIFace As WlanClient.WlanInterface In client.Interfaces
            Dim wlBssEntries As Wlan.WlanBssEntry() = wlIFace.GetNetworkBssList()
            For Each wlBssEntry As Wlan.WlanBssEntry In wlBssEntries
                Debug.Print("RSSI: " & wlBssEntry.rssi.ToString())
            Next
            Dim networks As Wlan.WlanAvailableNetwork() = wlIFace.GetAvailableNetworkList(0)
            For Each network As Wlan.WlanAvailableNetwork In networks
                Debug.Print("SSID: " & GetStringForSSID(network.dot11Ssid))
                Debug.Print("Name: " & network.profileName)
            Next
        Next
        Beep()
    End Sub

    Private Shared Function GetStringForSSID(ByVal ssid As Wlan.Dot11Ssid) As String
        ' Decoding stops at SSIDLength, so any buffer bytes past the name's length are left out.
        Return Encoding.ASCII.GetString(ssid.SSID, 0, CInt(ssid.SSIDLength))
    End Function
End Class
End Namespace
