Public Module Module_Utils

    Friend Function CanUseWindowsDlls() As Boolean
        Select Case System.Environment.OSVersion.Platform
            Case PlatformID.Win32S, PlatformID.Win32Windows, PlatformID.Win32NT, PlatformID.WinCE
                Return True
            ' Unix, MacOSX, Xbox and any unlisted platform values answer False.
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>The file name less its extension (the last dot of the name and what follows).</summary>
    Public Function RemoveExtension(ByVal filename As String) As String
        Return filename.Substring(0, filename.Length - IO.Path.GetExtension(filename).Length)
    End Function

End Module
