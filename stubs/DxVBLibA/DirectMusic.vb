' Stand-in for the "DirectX 8 for Visual Basic" type library (DxVBLibA): DirectMusic with 3D audio paths.
' A plain device: it loads the segment files (a WAV or a standard MIDI file), gives each 3D audio path
' its own 3D buffer and all of them the performance's listener, and plays nothing.
Imports System.IO
Imports System.Runtime.InteropServices

Public Enum CONST_DMUS_AUDIO
    DMUS_AUDIOF_ALL = &H3F
End Enum

Public Enum CONST_DMUSIC_STANDARD_AUDIO_PATH
    DMUS_APATH_DYNAMIC_3D = 6
End Enum

Public Enum CONST_DMUS_SEGF_FLAGS
    DMUS_SEGF_SECONDARY = &H80
End Enum

Public Enum CONST_DMUSIC_PATH
    DMUS_PATH_BUFFER = &H6000
    DMUS_PATH_PRIMARY_BUFFER = &H7000
End Enum

Public Enum CONST_DS3DAPPLYFLAGS
    DS3D_IMMEDIATE = 0
End Enum

Public Class DMUS_AUDIOPARAMS
End Class

Public Class DirectX8

    Public Function DirectMusicPerformanceCreate() As DirectMusicPerformance8
        Return New DirectMusicPerformance8()
    End Function

    Public Function DirectMusicLoaderCreate() As DirectMusicLoader8
        Return New DirectMusicLoader8()
    End Function

End Class

''' <summary>Keeps the default audio path and the listener.</summary>
Public Class DirectMusicPerformance8

    Private defaultPath As DirectMusicAudioPath8
    Friend Listener As DirectSound3DListener8

    Public Sub InitAudio(ByVal hWnd As Integer, ByVal flags As CONST_DMUS_AUDIO, ByRef audioParams As DMUS_AUDIOPARAMS, ByVal directSound As Object, ByVal defaultPathType As CONST_DMUSIC_STANDARD_AUDIO_PATH, ByVal pChannelCount As Integer)
        Listener = New DirectSound3DListener8()
        defaultPath = New DirectMusicAudioPath8(Me, defaultPathType, pChannelCount)
    End Sub

    Public Function GetDefaultAudioPath() As DirectMusicAudioPath8
        Return defaultPath
    End Function

    Public Function CreateStandardAudioPath(ByVal pathType As CONST_DMUSIC_STANDARD_AUDIO_PATH, ByVal pChannelCount As Integer, ByVal activate As Boolean) As DirectMusicAudioPath8
        If Listener Is Nothing Then Throw New COMException("The performance has not been initialised with InitAudio.")
        Return New DirectMusicAudioPath8(Me, pathType, pChannelCount)
    End Function

    ''' <summary>
    ''' Empty body, so the segment never sounds. In DirectMusic, PlaySegmentEx starts the segment on
    ''' the given audio path.
    ''' </summary>
    Public Sub PlaySegmentEx(ByVal segment As DirectMusicSegment8, ByVal flags As CONST_DMUS_SEGF_FLAGS, ByVal startTime As Integer, ByVal from As Object, ByVal audioPath As DirectMusicAudioPath8)
    End Sub

    ''' <summary>
    ''' Empty body. In DirectMusic, StopEx stops the segment.
    ''' </summary>
    Public Sub StopEx(ByVal segment As DirectMusicSegment8, ByVal stopTime As Integer, ByVal flags As Integer)
    End Sub

End Class

Public Class DirectMusicLoader8

    ''' <summary>Loads a wave file (RIFF WAVE) or a standard MIDI file (MThd) as a segment.</summary>
    Public Function LoadSegment(ByVal fileName As String) As DirectMusicSegment8
        Dim data() As Byte = File.ReadAllBytes(fileName)
        Dim head As String = Text.Encoding.ASCII.GetString(data, 0, Math.Min(12, data.Length))
        ' Only WAV and standard MIDI headers are accepted; anything else throws a COMException.
        ' The DirectMusic loader also loads DirectMusic segment files.
        If (head.StartsWith("RIFF") AndAlso head.EndsWith("WAVE")) OrElse head.StartsWith("MThd") Then Return New DirectMusicSegment8()
        Throw New COMException(fileName & " is neither a wave nor a MIDI file.")
    End Function

End Class

Public Class DirectMusicSegment8

    Friend Sub New()
    End Sub

    Public Sub Download(ByVal audioPath As DirectMusicAudioPath8)
    End Sub

    Public Sub Unload(ByVal audioPath As DirectMusicAudioPath8)
    End Sub

End Class

''' <summary>An audio path; a 3D one has its own 3D buffer, and all share the performance's listener.</summary>
Public Class DirectMusicAudioPath8

    Private ReadOnly performance As DirectMusicPerformance8
    Private ReadOnly buffer3D As DirectSound3DBuffer8

    Friend Sub New(ByVal performance As DirectMusicPerformance8, ByVal pathType As CONST_DMUSIC_STANDARD_AUDIO_PATH, ByVal pChannelCount As Integer)
        Me.performance = performance
        If pathType = CONST_DMUSIC_STANDARD_AUDIO_PATH.DMUS_APATH_DYNAMIC_3D Then buffer3D = New DirectSound3DBuffer8()
    End Sub

    Public Function GetObjectinPath(ByVal pChannel As Integer, ByVal stage As CONST_DMUSIC_PATH, ByVal buffer As Integer, ByVal guidObject As String, ByVal index As Integer, ByVal iidInterface As String) As Object
        If stage = CONST_DMUSIC_PATH.DMUS_PATH_BUFFER AndAlso iidInterface = "IID_IDirectSound3DBuffer" AndAlso buffer3D IsNot Nothing Then Return buffer3D
        If stage = CONST_DMUSIC_PATH.DMUS_PATH_PRIMARY_BUFFER AndAlso iidInterface = "IID_IDirectSound3DListener" Then Return performance.Listener
        Throw New COMException("No " & iidInterface & " at this stage of the audio path.")
    End Function

End Class

Public Class DirectSound3DBuffer8

    ''' <summary>
    ''' Empty body, so the position is ignored. In DirectSound this moves the sound source in 3D
    ''' space.
    ''' </summary>
    Public Sub SetPosition(ByVal x As Single, ByVal y As Single, ByVal z As Single, ByVal applyFlag As CONST_DS3DAPPLYFLAGS)
    End Sub

End Class

Public Class DirectSound3DListener8

    ''' <summary>
    ''' Empty body, so the position is ignored. In DirectSound this moves the listener.
    ''' </summary>
    Public Sub SetPosition(ByVal x As Single, ByVal y As Single, ByVal z As Single, ByVal applyFlag As CONST_DS3DAPPLYFLAGS)
    End Sub

End Class
