' Stand-in for AxWMPLib.AxWindowsMediaPlayer (the Windows Media Player ActiveX control), which is not
' to be had here. A plain player device: it opens the file it is given and keeps the player's state
' (media, play state, full screen, volume, mute); it plays nothing. Like the real control,
' full screen can only be entered while media plays.

Imports System.ComponentModel
Imports System.IO

Namespace WMPLib

    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
        wmppsReady = 10
    End Enum

    ''' <summary>Play, pause and stop.</summary>
    Public Class IWMPControls
        Private ReadOnly mc_Player As AxWMPLib.AxWindowsMediaPlayer

        Friend Sub New(ByVal player As AxWMPLib.AxWindowsMediaPlayer)
            mc_Player = player
        End Sub

        ''' <summary>Plays the open media; without one (none given, or it could not be opened) nothing happens.</summary>
        Public Sub play()
            If Not mc_Player.MediaOpen Then Return
            mc_Player.SetPlayState(WMPPlayState.wmppsPlaying)
        End Sub

        Public Sub pause()
            If mc_Player.playState <> WMPPlayState.wmppsPlaying Then Return
            mc_Player.SetPlayState(WMPPlayState.wmppsPaused)
        End Sub

        Public Sub [stop]()
            If Not mc_Player.MediaOpen Then Return
            mc_Player.SetPlayState(WMPPlayState.wmppsStopped)
        End Sub
    End Class

    ''' <summary>Volume (0 to 100) and mute.</summary>
    Public Class IWMPSettings
        Private ReadOnly mc_Player As Control

        Friend Sub New(ByVal player As Control)
            mc_Player = player
        End Sub

        Public Property volume As Integer
            Get
                Return mc_Volume
            End Get
            Set(ByVal value As Integer)
                mc_Volume = Math.Max(0, Math.Min(100, value))
                mc_Player.Invalidate()
            End Set
        End Property
        Private mc_Volume As Integer = 50

        Public ReadOnly Property mute As Boolean
            Get
                Return mc_Mute
            End Get
        End Property
        Private mc_Mute As Boolean
    End Class

End Namespace

Namespace AxWMPLib

    ''' <summary>
    ''' The player control: shows what it holds (media, state, volume) on a dark screen.
    ''' </summary>
    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly mc_Controls As WMPLib.IWMPControls
        Private ReadOnly mc_Settings As WMPLib.IWMPSettings
        Private mc_Media As FileInfo
        Private mc_State As WMPLib.WMPPlayState = WMPLib.WMPPlayState.wmppsUndefined
        Private mc_FullScreen As Boolean

        Public Sub New()
            mc_Controls = New WMPLib.IWMPControls(Me)
            mc_Settings = New WMPLib.IWMPSettings(Me)
            Me.BackColor = Color.Black
            Me.ForeColor = Color.White
            Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        ''' <summary>The control's saved state from the designer; nothing of it is needed here.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As AxHost.State

        Public ReadOnly Property Ctlcontrols As WMPLib.IWMPControls
            Get
                Return mc_Controls
            End Get
        End Property

        Public ReadOnly Property settings As WMPLib.IWMPSettings
            Get
                Return mc_Settings
            End Get
        End Property

        ''' <summary>
        ''' The media to play. Setting it stops what plays and opens the file: a file that can be
        ''' read is ready to play; an empty or unreadable one leaves no media.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public WriteOnly Property URL As String
            Set(ByVal value As String)
                mc_Media = Nothing
                fullScreen = False
                mc_State = WMPLib.WMPPlayState.wmppsUndefined
                If value <> "" AndAlso File.Exists(value) Then
                    Using fs As FileStream = File.OpenRead(value)
                    End Using
                    mc_Media = New FileInfo(value)
                    mc_State = WMPLib.WMPPlayState.wmppsReady
                End If
                Invalidate()
            End Set
        End Property

        Friend ReadOnly Property playState As WMPLib.WMPPlayState
            Get
                Return mc_State
            End Get
        End Property

        ''' <summary>Full screen; entering it needs media that plays, as with the real control.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public WriteOnly Property fullScreen As Boolean
            Set(ByVal value As Boolean)
                If value AndAlso mc_State <> WMPLib.WMPPlayState.wmppsPlaying Then
                    Throw New InvalidOperationException("Full screen needs media that plays.")
                End If
                mc_FullScreen = value
                Invalidate()
            End Set
        End Property

        Friend ReadOnly Property MediaOpen As Boolean
            Get
                Return mc_Media IsNot Nothing
            End Get
        End Property

        Friend Sub SetPlayState(ByVal state As WMPLib.WMPPlayState)
            mc_State = state
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim lines As New List(Of String)
            If mc_Media Is Nothing Then
                lines.Add("No media")
            Else
                lines.Add(mc_Media.Name)
                lines.Add(mc_State.ToString().Substring(5) & If(mc_FullScreen, " - full screen", ""))
            End If
            lines.Add("Volume " & mc_Settings.volume & If(mc_Settings.mute, " (muted)", ""))
            TextRenderer.DrawText(e.Graphics, String.Join(vbCrLf, lines), Me.Font, Me.ClientRectangle, Me.ForeColor, _
                TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
