Friend Module Module_Utils

    Friend Function CanUseWindowsDlls() As Boolean
        Select Case System.Environment.OSVersion.Platform
            Case PlatformID.Win32S, PlatformID.Win32Windows, PlatformID.Win32NT, PlatformID.WinCE
                Return True
            ' Unix, MacOSX, Xbox and any unlisted platform values answer False.
            Case Else
                Return False
        End Select
    End Function

End Module
