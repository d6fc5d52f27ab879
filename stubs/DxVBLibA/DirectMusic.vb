' Stand-in for the "DirectX 8 for Visual Basic" type library (DxVBLibA): DirectMusic with 3D audio paths.
' A plain device: it loads the segment files (a WAV or a standard MIDI file), keeps which segments are
' downloaded to and playing on which audio path and the 3D positions of the buffers and the listener,
' and plays nothing.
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

Public Structure DMUS_AUDIOPARAMS
    Public fValid As Boolean
    Public lFeatures As Integer
End Structure

Public Structure D3DVECTOR
    Public x As Single
    Public y As Single
    Public z As Single
End Structure

Public Class DirectX8

    Public Function DirectMusicPerformanceCreate() As DirectMusicPerformance8
        Return New DirectMusicPerformance8()
    End Function

    Public Function DirectMusicLoaderCreate() As DirectMusicLoader8
        Return New DirectMusicLoader8()
    End Function

End Class

''' <summary>Keeps the audio paths and which segment plays on which path.</summary>
Public Class DirectMusicPerformance8

    Private defaultPath As DirectMusicAudioPath8
    Friend Listener As DirectSound3DListener8
    Private ReadOnly playing As New List(Of KeyValuePair(Of DirectMusicSegment8, DirectMusicAudioPath8))

    Public Sub InitAudio(ByVal hWnd As Integer, ByVal flags As CONST_DMUS_AUDIO, ByRef audioParams As DMUS_AUDIOPARAMS, ByVal directSound As Object, ByVal defaultPathType As CONST_DMUSIC_STANDARD_AUDIO_PATH, ByVal pChannelCount As Integer)
        Listener = New DirectSound3DListener8()
        defaultPath = New DirectMusicAudioPath8(Me, defaultPathType, pChannelCount)
        audioParams.fValid = True
        audioParams.lFeatures = flags
    End Sub

    Public Function GetDefaultAudioPath() As DirectMusicAudioPath8
        Return defaultPath
    End Function

    Public Function CreateStandardAudioPath(ByVal pathType As CONST_DMUSIC_STANDARD_AUDIO_PATH, ByVal pChannelCount As Integer, ByVal activate As Boolean) As DirectMusicAudioPath8
        If Listener Is Nothing Then Throw New COMException("The performance has not been initialised with InitAudio.")
        Return New DirectMusicAudioPath8(Me, pathType, pChannelCount)
    End Function

    Public Sub PlaySegmentEx(ByVal segment As DirectMusicSegment8, ByVal flags As CONST_DMUS_SEGF_FLAGS, ByVal startTime As Integer, ByVal from As Object, ByVal audioPath As DirectMusicAudioPath8)
        If audioPath Is Nothing Then audioPath = defaultPath
        playing.Add(New KeyValuePair(Of DirectMusicSegment8, DirectMusicAudioPath8)(segment, audioPath))
    End Sub

    Public Sub StopEx(ByVal segment As DirectMusicSegment8, ByVal stopTime As Integer, ByVal flags As Integer)
        playing.RemoveAll(Function(p) p.Key Is segment)
    End Sub

    ''' <summary>True while the segment plays (on any path); a segment plays until it is stopped.</summary>
    Public Function IsPlaying(ByVal segment As DirectMusicSegment8, ByVal segmentState As Object) As Boolean
        Return playing.Exists(Function(p) p.Key Is segment)
    End Function

End Class

Public Class DirectMusicLoader8

    ''' <summary>Loads a wave file (RIFF WAVE) or a standard MIDI file (MThd) as a segment.</summary>
    Public Function LoadSegment(ByVal fileName As String) As DirectMusicSegment8
        Dim data() As Byte = File.ReadAllBytes(fileName)
        Dim head As String = Text.Encoding.ASCII.GetString(data, 0, Math.Min(12, data.Length))
        If head.StartsWith("RIFF") AndAlso head.EndsWith("WAVE") Then Return New DirectMusicSegment8(fileName, False)
        If head.StartsWith("MThd") Then Return New DirectMusicSegment8(fileName, True)
        Throw New COMException(fileName & " is neither a wave nor a MIDI file.")
    End Function

End Class

Public Class DirectMusicSegment8

    Friend ReadOnly FileName As String
    Friend ReadOnly IsMidi As Boolean
    Friend ReadOnly DownloadedTo As New List(Of DirectMusicAudioPath8)

    Friend Sub New(ByVal fileName As String, ByVal isMidi As Boolean)
        Me.FileName = fileName
        Me.IsMidi = isMidi
    End Sub

    Public Sub Download(ByVal audioPath As DirectMusicAudioPath8)
        If Not DownloadedTo.Contains(audioPath) Then DownloadedTo.Add(audioPath)
    End Sub

    Public Sub Unload(ByVal audioPath As DirectMusicAudioPath8)
        DownloadedTo.Remove(audioPath)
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

    Private position As D3DVECTOR

    Public Sub SetPosition(ByVal x As Single, ByVal y As Single, ByVal z As Single, ByVal applyFlag As CONST_DS3DAPPLYFLAGS)
        position.x = x : position.y = y : position.z = z
    End Sub

    Public Sub GetPosition(ByRef v As D3DVECTOR)
        v = position
    End Sub

End Class

Public Class DirectSound3DListener8

    Private position As D3DVECTOR

    Public Sub SetPosition(ByVal x As Single, ByVal y As Single, ByVal z As Single, ByVal applyFlag As CONST_DS3DAPPLYFLAGS)
        position.x = x : position.y = y : position.z = z
    End Sub

    Public Sub GetPosition(ByRef v As D3DVECTOR)
        v = position
    End Sub

End Class
