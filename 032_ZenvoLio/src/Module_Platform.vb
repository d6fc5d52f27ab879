''' <summary>
''' The platform test and the NaN fill value that PribevelSlots reads.
''' </summary>
Module Module_Platform

    Friend OperatingSystemIsWindows As Boolean
    ' A quiet NaN with its own bit pattern (Single.NaN is &HFFC00000), written into slots that
    ' nothing drives.
    Friend NAN_Sleep As Single

    Friend Sub InitPlatformData()
        Select Case Environment.OSVersion.Platform
            Case PlatformID.Win32S, PlatformID.Win32Windows, PlatformID.Win32NT, PlatformID.WinCE
                OperatingSystemIsWindows = True
            Case Else
                OperatingSystemIsWindows = False
        End Select
    End Sub

    Friend Sub InitNanValues()
        NAN_Sleep = BitConverter.ToSingle(BitConverter.GetBytes(&H7FC00001), 0)
    End Sub

End Module
