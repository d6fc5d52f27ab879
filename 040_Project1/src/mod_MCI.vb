Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

''' <summary>
''' Thin wrapper over MCI text commands; every call after MP3_Play names the device by the alias
''' chosen when it was opened.
''' </summary>
Module mod_MCI

    Private Declare Function mciSendString Lib "winmm.dll" Alias "mciSendStringA" (ByVal lpszCommand As String, ByVal lpszReturnString As String, ByVal cchReturnLength As Integer, ByVal hwndCallback As Integer) As Integer
    Private Declare Function GetShortPathName Lib "kernel32" Alias "GetShortPathNameA" (ByVal lpszLongPath As String, ByVal lpszShortPath As String, ByVal cchBuffer As Integer) As Integer

    '
    ' Function       : GetShortName()
    ' Purpose        : Obtains and returns the short path name
    '
    Private Function GetShortName(ByVal sLongFileName As String) As String

        Dim lRetVal As Integer
        Dim sShortPathName As String
        Dim iLen As Short

        'Set up buffer area for API function call return
        sShortPathName = Space(255)
        ' The buffer length is 255, and the API writes at most that many characters.
        iLen = Len(sShortPathName)

        'Call the function
        lRetVal = GetShortPathName(sLongFileName, sShortPathName, iLen)

        'Return the short path name (if available) otherwise, the
        'long path name
        GetShortName = Left(sShortPathName, lRetVal)

    End Function

    '
    ' Function       : MP3_Play()
    ' Purpose        : Open and play MP3
    '
    Public Sub MP3_Play(ByVal sFileName As String, ByVal sAlias As String)

        ' You can use MPEGVideo as MCI After 1.2 or 3

        Dim sTemp As String
        Dim lRetVal As Integer
        Dim IgnoreThis As Integer

        ' The open command carries the 8.3 short form of the path.
        sTemp = GetShortName(sFileName)

        ' Open file as MPEGVideo  type
        sTemp = "open """ & sTemp & """ type MPEGVideo alias " & sAlias
        ' The alias names this device in every later command, so stop, pause and status must pass
        ' the same text.
        lRetVal = mciSendString(sTemp, CStr(IgnoreThis), 0, 0)

        ' Play it from position 0
        sTemp = "play " & sAlias & " from 0"
        ' Playback always restarts at the beginning, whatever position was reached before.
        lRetVal = mciSendString(sTemp, CStr(IgnoreThis), 0, 0)

    End Sub

    '
    ' Function       : MP3_Stop()
    ' Purpose        : stop
    '
    Public Sub MP3_Stop(ByVal sAlias As String)

        Dim sTemp As String
        Dim lRetVal As Integer
        Dim IgnoreThis As Integer

        ' Stop playing
        sTemp = "stop  " & sAlias
        lRetVal = mciSendString(sTemp, CStr(IgnoreThis), 0, 0)

        ' Close file
        sTemp = "close  " & sAlias
        ' Closing frees the alias so the same name can be opened again by MP3_Play.
        lRetVal = mciSendString(sTemp, CStr(IgnoreThis), 0, 0)

    End Sub

    '
    ' Function       : MP3_Pause()
    ' Purpose        : Pause
    '
    Public Sub MP3_Pause(ByVal sAlias As String)

        Dim sTemp As String
        Dim lRetVal As Integer
        Dim IgnoreThis As Integer

        ' Pause playing
        sTemp = "pause " & sAlias
        lRetVal = mciSendString(sTemp, CStr(IgnoreThis), 0, 0)

    End Sub

    '
    ' Function       : MP3_Resume()
    ' Purpose        : Resume
    '
    Public Sub MP3_Resume(ByVal sAlias As String)

        Dim sTemp As String
        Dim lRetVal As Integer
        Dim IgnoreThis As Integer

        ' Resume playing
        sTemp = "resume " & sAlias
        lRetVal = mciSendString(sTemp, CStr(IgnoreThis), 0, 0)

    End Sub

    '
    ' Function       : MP3_GetLenght()
    ' Purpose        : Get MP3 lenght (animations unit)
    '
    Public Function MP3_GetLenght(ByVal sAlias As String) As String

        Dim SLenght As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(255)
        Dim sTemp As String
        Dim lRetVal As Integer
        Dim StrLenght As Short
        Dim IgnoreThis As Integer

        'Get the MP3 Leght
        sTemp = "status " & sAlias & " length"
        ' MCI answers status queries as text in the buffer, ending at the first NUL character.
        lRetVal = mciSendString(sTemp, SLenght.Value, 255, 0)
        StrLenght = VB.InStr(SLenght.Value, Chr(0))
        ' Val parses the digits before the NUL, and the number goes back as a String.
        MP3_GetLenght = Val(VB.Left(SLenght.Value, StrLenght - 1))

    End Function


    '
    ' Function       : MP3_GetPosition()
    ' Purpose        : Get MP3 position (Dans les unite de s3t3)
    '
    Public Function MP3_GetPosition(ByVal sAlias As String) As String

        Dim SPosition As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(255)
        Dim sTemp As String
        Dim lRetVal As Integer
        Dim StrPosition As Short

        'Get the MP3 Position
        sTemp = "status " & sAlias & " position"
        lRetVal = mciSendString(sTemp, SPosition.Value, 255, 0)
        StrPosition = VB.InStr(SPosition.Value, Chr(0))
        ' Same parsing as the length query: digits up to the first NUL, returned as a String.
        MP3_GetPosition = Val(VB.Left(SPosition.Value, StrPosition - 1))

    End Function

    '
    ' Function       : MP3_SetVolume()
    ' Purpose        : Set Mp3 volume ( 0 - 100 <= Volume )
    '
    Public Sub MP3_SetVolume(ByVal sAlias As String, ByVal sVolumeValue As Integer)

        Dim sTemp As String
        Dim lRetVal As Integer
        Dim IgnoreThis As Integer

        '10 x
        sVolumeValue = sVolumeValue * 10

        'Set volume
        sTemp = "setaudio " & sAlias & " Volume to " & sVolumeValue
        ' The value sent is ten times the argument, so 0 to 100 becomes 0 to 1000, e.g. 50 becomes
        ' 500.
        lRetVal = mciSendString(sTemp, CStr(IgnoreThis), 0, 0)

    End Sub

    '
    ' Function       : MP3_SetSpeed()
    ' Purpose        : En cour d'execution ( Vitesse MP3 0 - 2000 )
    '
    Public Sub MP3_SetSpeed(ByVal sAlias As String, ByVal sSpeed As String)

        Dim sTemp As String
        Dim lRetVal As Integer
        Dim IgnoreThis As Integer

        ' The text is converted to a number for this check; values outside 0 to 2000 are dropped
        ' without sending anything.
        If sSpeed < 0 Or sSpeed > 2000 Then Exit Sub

        'Set speed
        sTemp = "set " & sAlias & " speed " & sSpeed
        lRetVal = mciSendString(sTemp, CStr(IgnoreThis), 0, 0)

    End Sub

End Module
