' Converts WLAN SSIDs to text and estimates distance from signal strength.
Imports ManagedWifi
Imports System.Runtime.InteropServices


Module Module_Utils

    Public Function GetStringForSSID(ssid As Wlan.Dot11Ssid) As String
        Dim result As String = ""
        ' Reads only the first SSIDLength bytes of the SSID buffer.
        For i As Integer = 0 To ssid.SSIDLength - 1
            result &= Chr(CInt(ssid.SSID(i)))
        Next
        Return result
    End Function
    Public Function CalculateDistance(signalLevelInDb As Double, Optional freqInMHz As Double = 2400.0) As Double
        ' Free-space path loss: -60 at 2400 MHz gives exponent 0.9975, about 9.9 metres.
        Dim exp As Double = (27.55 - (20 * CDbl(Math.Log10(freqInMHz))) + Math.Abs(signalLevelInDb)) / 20.0
        Return CDbl(Math.Pow(10.0, exp))
    End Function



End Module
