' Reads and sets the master speaker volume and mute, using Core Audio on Windows major version 6
' and above and the legacy winmm mixer API on older systems. Each public Mixer_ method checks the
' OS version, calls a private Vista or MMSYS helper, and swallows any exception, so getters then
' return 0 or False. The MMSYS helpers open mixer device 0, look up the speakers destination line,
' find one control of the wanted type on it, read or write its single value, and close the handle
' again on every call. The Vista helpers share one cached MMDevice field, created on first use.
Imports System.Runtime.InteropServices
Imports CoreAudio

Public Module AudioMixer

#Region "Struct, Enum, Const..."

#Region "Const"

    Private Const MMSYSERR_NOERROR = 0 'Operation was successful.
    Private Const MAXPNAMELEN = 32 'Maximum length of product name, including null terminator.
    Private Const MIXER_LONG_NAME_CHARS = 64
    Private Const MIXER_SHORT_NAME_CHARS = 16
    Private Const MIXERLINE_COMPONENTTYPE_DST_FIRST = &H0
    ''' <summary>
    ''' Component types count up from the first destination type, so speakers is 0 + 4 = 4.
    ''' </summary>
    Private Const MIXERLINE_COMPONENTTYPE_DST_SPEAKERS = (MIXERLINE_COMPONENTTYPE_DST_FIRST + 4)
    Private Const MIXER_GETLINEINFOF_COMPONENTTYPE = &H3

    'These constants define the line controls.
    Private Const MIXERCONTROL_CT_CLASS_FADER = &H50000000
    Private Const MIXERCONTROL_CT_CLASS_SWITCH = &H20000000
    Private Const MIXERCONTROL_CT_UNITS_UNSIGNED = &H30000
    Private Const MIXERCONTROL_CT_UNITS_BOOLEAN = &H10000


#End Region

#Region "Volume Control Constant"

    ''' <summary>
    ''' Class bits and unit bits are ORed, giving &amp;H50000000 Or &amp;H30000 = &amp;H50030000.
    ''' Volume is that value + 1, which is &amp;H50030001.
    ''' </summary>
    Private Const MIXERCONTROL_CONTROLTYPE_FADER = (MIXERCONTROL_CT_CLASS_FADER Or MIXERCONTROL_CT_UNITS_UNSIGNED)
    Private Const MIXERCONTROL_CONTROLTYPE_VOLUME = (MIXERCONTROL_CONTROLTYPE_FADER + 1)
    Private Const MIXER_GETLINECONTROLSF_ONEBYTYPE = &H2

#End Region

#Region "Equlizer Control Constant"

    Private Const MIXERCONTROL_CONTROLTYPE_BASS = (MIXERCONTROL_CONTROLTYPE_FADER + 2)
    Private Const MIXERCONTROL_CONTROLTYPE_TREBLE = (MIXERCONTROL_CONTROLTYPE_FADER + 3)
    Private Const MIXERCONTROL_CONTROLTYPE_EQUALIZER = (MIXERCONTROL_CONTROLTYPE_FADER + 4)

#End Region

#Region "Mute Control Constant"

    ''' <summary>
    ''' &amp;H20000000 Or &amp;H10000 = &amp;H20010000, so mute (+2) is &amp;H20010002.
    ''' </summary>
    Private Const MIXERCONTROL_CONTROLTYPE_BOOLEAN = (MIXERCONTROL_CT_CLASS_SWITCH Or MIXERCONTROL_CT_UNITS_BOOLEAN)
    Private Const MIXERCONTROL_CONTROLTYPE_MUTE = (MIXERCONTROL_CONTROLTYPE_BOOLEAN + 2)

#End Region


    'Structures
    Private Structure MIXERLINE
        ''' <summary>
        ''' The offsets follow the native layout with no gaps. The 16-char short name runs from 40
        ''' to 56, and the 64-char name runs from 56 to 120. The strings marshal as single-byte
        ''' text, which fits the A-suffixed entry points declared below.
        ''' </summary>
        <FieldOffset(0)> Public cbStruct As Int32
        <FieldOffset(4)> Public dwDestination As Int32
        <FieldOffset(8)> Public dwSource As Int32
        <FieldOffset(12)> Public dwLineID As Int32
        <FieldOffset(16)> Public fdwLine As Int32
        <FieldOffset(20)> Public dwUser As Int32
        <FieldOffset(24)> Public dwComponentType As Int32
        <FieldOffset(28)> Public cChannels As Int32
        <FieldOffset(32)> Public cConnections As Int32
        <FieldOffset(36)> Public cControls As Int32
        <FieldOffset(40), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=MIXER_SHORT_NAME_CHARS)> _
        Public szShortName As String
        <FieldOffset(56), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=MIXER_LONG_NAME_CHARS)> _
        Public szName As String
        <FieldOffset(120)> Public dwType As Int32
        <FieldOffset(124)> Public dwDeviceID As Int32
        <FieldOffset(128)> Public wMid As Int32
        <FieldOffset(132)> Public wPid As Int32
        <FieldOffset(136)> Public vDriverVersion As Int32
        <FieldOffset(168), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=MAXPNAMELEN)> Public szPname As String
    End Structure

    ''' <summary>
    ''' The names end at 36 + 64 = 100, so the range sits at 100 and 104, and 11 reserved Int32s
    ''' follow from 108.
    ''' </summary>
    Private Structure MIXERCONTROL
        <FieldOffset(0)> Public cbStruct As Int32
        <FieldOffset(4)> Public dwControlID As Int32
        <FieldOffset(8)> Public dwControlType As Int32
        <FieldOffset(12)> Public fdwControl As Int32
        <FieldOffset(16)> Public cMultipleItems As Int32
        <FieldOffset(20), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=MIXER_SHORT_NAME_CHARS)> Public szShortName As String
        <FieldOffset(36), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=MIXER_LONG_NAME_CHARS)> Public szName As String
        <FieldOffset(100)> Public lMinimum As Int32
        <FieldOffset(104)> Public lMaximum As Int32
        <FieldOffset(108), MarshalAs(UnmanagedType.ByValArray, SizeConst:=11)> Public reserved As Int32()

    End Structure

    ''' <summary>
    ''' pamxctrl must point to unmanaged memory of cbmxctrl bytes, where the API writes the found
    ''' control.
    ''' </summary>
    Private Structure MIXERLINECONTROLS
        <FieldOffset(0)> Public cbStruct As Int32
        <FieldOffset(4)> Public dwLineID As Int32
        <FieldOffset(8)> Public dwControl As Int32
        <FieldOffset(12)> Public cControls As Int32
        <FieldOffset(16)> Public cbmxctrl As Int32
        <FieldOffset(20)> Public pamxctrl As IntPtr

    End Structure

    ''' <summary>
    ''' paDetails points to cChannels buffers of cbDetails bytes each, holding the control values.
    ''' </summary>
    Private Structure MIXERCONTROLDETAILS
        <FieldOffset(0)> Public cbStruct As Int32
        <FieldOffset(4)> Public dwControlID As Int32
        <FieldOffset(8)> Public cChannels As Int32
        <FieldOffset(12)> Public item As Int32
        <FieldOffset(16)> Public cbDetails As Int32
        <FieldOffset(20)> Public paDetails As IntPtr

    End Structure

    Private Structure MIXERCONTROLDETAILS_UNSIGNED
        <FieldOffset(0)> Public dwValue As Int32
    End Structure

#End Region

#Region "Declaration"

#Region "Mixer Function"

    ''' <summary>
    ''' Receives the opened mixer handle through phmx and returns 0 on success.
    ''' </summary>
    Private Declare Function mixerOpen Lib "winmm.dll" ( _
     ByRef phmx As Int32, _
     <MarshalAs(UnmanagedType.U4)> ByVal uMxId As Int32, _
     ByVal dwCallback As Int32, _
     ByVal dwInstance As Int32, _
     ByVal fdwOpen As Int32) As Int32

    Private Declare Function mixerGetLineInfo Lib "winmm.dll" Alias "mixerGetLineInfoA" ( _
   <MarshalAs(UnmanagedType.I4)> ByVal hmxobj As Int32, _
   ByRef pmxl As MIXERLINE, _
   ByVal fdwInfo As Int32) As Int32

    Private Declare Function mixerGetLineControls Lib "winmm.dll" Alias "mixerGetLineControlsA" ( _
   <MarshalAs(UnmanagedType.I4)> ByVal hmxobj As Int32, _
   ByRef pmxlc As MIXERLINECONTROLS, _
   ByVal fdwControls As Int32) As Int32

    Private Declare Function mixerSetControlDetails Lib "winmm.dll" ( _
     <MarshalAs(UnmanagedType.I4)> ByVal hmxobj As Int32, _
     ByRef pmxcd As MIXERCONTROLDETAILS, _
     ByVal fdwDetails As Int32) As Int32

    Private Declare Function mixerGetControlDetails Lib "winmm.dll" Alias "mixerGetControlDetailsA" ( _
   <MarshalAs(UnmanagedType.I4)> ByVal hmxobj As Int32, _
   ByRef pmxcd As MIXERCONTROLDETAILS, _
   ByVal fdwDetails As Int32) As Int32

    Private Declare Function mixerClose Lib "winmm.dll" ( _
     ByVal hmx As Int32) As Int32

#End Region


#End Region

#Region "Functions"

    ''' <summary>
    ''' Resolves a control in two steps: first it gets the line ID for a component type, then it
    ''' asks for the single control of ctrlType on that line. If either call fails, mxc is left as
    ''' the caller passed it, so a fresh MIXERCONTROL keeps dwControlType = 0. The setters rely on
    ''' that to detect failure.
    ''' </summary>
    Private Sub GetMixerControl(ByVal hmixer As Integer, ByVal componentType As Int32, ByVal ctrlType As Int32, ByRef mxc As MIXERCONTROL)
        Dim mxlc As New MIXERLINECONTROLS()
        Dim mxl As New MIXERLINE()
        Dim pmxctrl As IntPtr 'Allocate memory for pamxctrl to point to
        Dim MMRESULT As Int32 'API Call result. If zero, success

        ' cbStruct must hold the structure size before the call, and dwComponentType selects the
        ' line because of the COMPONENTTYPE flag.
        mxl.cbStruct = Marshal.SizeOf(mxl)
        mxl.dwComponentType = componentType
        'This call is to get the destination lines that have the volume control available for us to manipulate
        MMRESULT = mixerGetLineInfo(hmixer, _
                                    mxl, _
                                    MIXER_GETLINEINFOF_COMPONENTTYPE)
        If MMRESULT = MMSYSERR_NOERROR Then ' (MMSYSERR_NOERROR)
            'This call will return the volume control associated with the line
            mxlc.cbStruct = Marshal.SizeOf(mxlc)
            mxlc.dwLineID = mxl.dwLineID
            mxlc.dwControl = ctrlType
            ' ONEBYTYPE returns just one control, so the buffer holds exactly one MIXERCONTROL.
            mxlc.cControls = 1
            mxlc.cbmxctrl = Marshal.SizeOf(mxc)

            'Allocate enough memory for the mxctrl structure
            pmxctrl = Marshal.AllocHGlobal(Marshal.SizeOf(mxc))
            mxlc.pamxctrl = pmxctrl
            mxc.cbStruct = Marshal.SizeOf(mxc) 'Fixed bug # 1828684
            'Get the control
            MMRESULT = mixerGetLineControls(hmixer, _
                                            mxlc, _
                                            MIXER_GETLINECONTROLSF_ONEBYTYPE)
            If MMRESULT = MMSYSERR_NOERROR Then
                'Rather than supply a pointer and have the API call change the value in our memory,
                'the API copys the structures to the memory pointed to by the pmxcd.paDetails value.
                'We need to copy this value from unmanaged memory to a managed structure
                mxc = Marshal.PtrToStructure(mxlc.pamxctrl, GetType(MIXERCONTROL))
            End If
            'Free the allocated Memory
            Marshal.FreeHGlobal(pmxctrl)
        End If
    End Sub


    ''' <summary>
    ''' Reads the first value of a control into volume through a one-channel, four-byte buffer. On
    ''' failure volume keeps its incoming value, so callers get their initial 0.
    ''' </summary>
    Private Sub Get_Mixer_Control_Details(ByVal hmixer As Int32, ByVal mxc As MIXERCONTROL, ByRef volume As Int32)
        Dim mxcd As New MIXERCONTROLDETAILS()
        Dim mxcd_u As MIXERCONTROLDETAILS_UNSIGNED
        Dim pUnsigned As IntPtr 'Allocate memory for the mxcd_u structure to point to
        Dim MMRESULT As Integer

        'Get the current state
        mxcd.item = 0
        mxcd.dwControlID = mxc.dwControlID
        mxcd.cbStruct = Marshal.SizeOf(mxcd)
        mxcd.cbDetails = Marshal.SizeOf(mxcd_u)
        ' A single channel asks for one value that applies to all channels, rather than one per
        ' channel.
        mxcd.cChannels = 1
        pUnsigned = Marshal.AllocHGlobal(Marshal.SizeOf(mxcd_u))
        mxcd.paDetails = pUnsigned
        MMRESULT = mixerGetControlDetails(hmixer, mxcd, 0)
        'Rather than supply a pointer and have the API call change the value in our memory,
        'the API copy the structures to the memory pointed to by the pmxcd.paDetails value.
        'We need to copy this value from unmanaged memory to a managed structure


        If MMRESULT = MMSYSERR_NOERROR Then volume = Marshal.ReadInt32(pUnsigned, 0)

        Marshal.FreeHGlobal(pUnsigned) 'Free the allocated Memory
    End Sub

    ''' <summary>
    ''' Writes one uniform value to a control by copying it into an unmanaged buffer that paDetails
    ''' points to, then calling the API.
    ''' </summary>
    Private Sub Set_Mixer_Control_Details(ByVal hmixer As Integer, ByVal mxc As MIXERCONTROL, ByVal volume As Integer)

        Dim mxcd As New MIXERCONTROLDETAILS()
        Dim mxcd_u As New MIXERCONTROLDETAILS_UNSIGNED()
        Dim pUnsigned As IntPtr 'Allocate memory for the mxcd_u structure to point to

        'Get the current state
        mxcd.item = 0
        mxcd.dwControlID = mxc.dwControlID
        mxcd.cbStruct = Marshal.SizeOf(mxcd)
        mxcd.cbDetails = Marshal.SizeOf(mxcd_u)
        mxcd.cChannels = 1
        pUnsigned = Marshal.AllocHGlobal(Marshal.SizeOf(mxcd_u))
        mxcd.paDetails = pUnsigned
        mxcd_u.dwValue = volume
        'Rather than supply a pointer and have the API call change the value in our memory,
        'the API call copys the structures to the memory pointed to by the pmxcd.paDetails value.
        'We need to copy this value from unmanaged memory to a managed structure
        Marshal.StructureToPtr(mxcd_u, pUnsigned, True)

        mixerSetControlDetails(hmixer, mxcd, 0)

        Marshal.FreeHGlobal(pUnsigned) 'Free the allocated Memory
    End Sub

    ''' <summary>
    ''' Scales the raw control value to a percentage of lMaximum. For example, 32768 out of 65535
    ''' gives 32768 * 100 / 65535 ≈ 50.0008, which becomes 50 when stored in res. If the mixer
    ''' cannot be opened, it returns 0.
    ''' </summary>
    Private Function MMSYS_GetMainVolume() As Integer
        Dim hmixer As Int32
        Dim mxc As New MIXERCONTROL()
        Dim res As Int32, volume As Int32

        If mixerOpen(hmixer, 0, 0, 0, 0) <> 0 Then Return 0

        GetMixerControl(hmixer, MIXERLINE_COMPONENTTYPE_DST_SPEAKERS, _
                        MIXERCONTROL_CONTROLTYPE_VOLUME, mxc)
        Get_Mixer_Control_Details(hmixer, mxc, volume)
        mixerClose(hmixer)
        res = volume * 100 / mxc.lMaximum
        Return res
    End Function

    ''' <summary>
    ''' Clamps Level to 0..100 and maps it onto lMaximum. For example, 50 gives 65535 * 0.5 =
    ''' 32767.5, which rounds to even as 32768 when stored in volume. The control type check stops
    ''' the write when no volume control was found.
    ''' </summary>
    Private Sub MMSYS_SetMainVolume(ByVal Level As Integer)
        Dim mxc As New MIXERCONTROL()
        Dim hmixer As Int32
        Dim volume As Int32
        If mixerOpen(hmixer, 0, 0, 0, 0) <> 0 Then Exit Sub

        GetMixerControl(hmixer, MIXERLINE_COMPONENTTYPE_DST_SPEAKERS, _
                        MIXERCONTROL_CONTROLTYPE_VOLUME, mxc)
        If mxc.dwControlType <> MIXERCONTROL_CONTROLTYPE_VOLUME Then
            mixerClose(hmixer)
            Exit Sub
        End If
        If Level < 0 Then Level = 0
        If Level > 100 Then Level = 100
        volume = mxc.lMaximum * (Level / 100.0)
        Set_Mixer_Control_Details(hmixer, mxc, volume)
        mixerClose(hmixer)
    End Sub

    ''' <summary>
    ''' Treats a stored value of 1 as muted. If the mixer cannot be opened, the function exits with
    ''' the default False.
    ''' </summary>
    Private Function MMSYS_GetMainMute() As Boolean
        Dim hmixer As Integer
        Dim volume As Int32
        Dim Mute As Boolean
        Dim mxc As New MIXERCONTROL()

        If mixerOpen(hmixer, 0, 0, 0, 0) <> 0 Then Exit Function

        GetMixerControl(hmixer, MIXERLINE_COMPONENTTYPE_DST_SPEAKERS, _
                        MIXERCONTROL_CONTROLTYPE_MUTE, mxc)

        Get_Mixer_Control_Details(hmixer, mxc, volume)
        mixerClose(hmixer)
        Mute = volume = 1
        Return Mute
    End Function

    Private Sub MMSYS_SetMainMute(ByVal boolMute As Boolean)
        Dim hmixer As Int32
        Dim mxc As New MIXERCONTROL()

        If mixerOpen(hmixer, 0, 0, 0, 0) <> 0 Then Exit Sub
        GetMixerControl(hmixer, MIXERLINE_COMPONENTTYPE_DST_SPEAKERS, _
                       MIXERCONTROL_CONTROLTYPE_MUTE, mxc)
        ' A control type still at 0 means no mute control was found, so the handle is closed and
        ' nothing is written.
        If mxc.dwControlType <> MIXERCONTROL_CONTROLTYPE_MUTE Then
            mixerClose(hmixer)
            Exit Sub
        End If

        If boolMute Then
            Set_Mixer_Control_Details(hmixer, mxc, 1)
        Else
            Set_Mixer_Control_Details(hmixer, mxc, 0)

        End If
        mixerClose(hmixer)
    End Sub


    ''' <summary>
    ''' Cached default render endpoint, shared by all the Vista helpers and created only once per
    ''' process.
    ''' </summary>
    Private device As MMDevice

    ''' <summary>
    ''' Asks only while the cache is empty, so later calls reuse the first endpoint even if the
    ''' default device changes.
    ''' </summary>
    Private Sub InitDevice()
        If device Is Nothing Then
            Dim devEnum As New MMDeviceEnumerator()
            device = devEnum.GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia)
        End If
    End Sub

    ''' <summary>
    ''' Clamps Level to 0..100 and sets the endpoint's 0.0..1.0 scalar. For example, 75 becomes
    ''' 0.75.
    ''' </summary>
    Private Sub SetVistaMasterVolume(ByVal Level As Integer)
        If Not Environment.OSVersion.Version.Major >= 6 Then Exit Sub
        InitDevice()
        If device Is Nothing Then Exit Sub

        If Level < 0 Then Level = 0
        If Level > 100 Then Level = 100

        device.AudioEndpointVolume.MasterVolumeLevelScalar = Level / 100.0F
    End Sub

    Private Function GetVistaMasterVolume() As Integer
        If Not Environment.OSVersion.Version.Major >= 6 Then Exit Function
        InitDevice()
        If device Is Nothing Then Return 0
        ' Converts the scalar back to a percentage. For example, 0.333 becomes CInt(33.3) = 33.
        Return CInt(device.AudioEndpointVolume.MasterVolumeLevelScalar * 100)
    End Function

    Private Sub SetVistaMasterMute(ByVal mute As Boolean)
        If Not Environment.OSVersion.Version.Major >= 6 Then Exit Sub
        InitDevice()
        If device Is Nothing Then Exit Sub

        device.AudioEndpointVolume.Mute = mute
    End Sub

    Private Function GetVistaMasterMute() As Boolean
        If Not Environment.OSVersion.Version.Major >= 6 Then Exit Function
        InitDevice()
        If device Is Nothing Then Return False
        Return device.AudioEndpointVolume.Mute
    End Function

#End Region

#Region "Public Property"

    ''' <summary>
    ''' Any exception leaves the function without a Return, so callers receive 0.
    ''' </summary>
    Public Function Mixer_GetMainVolume() As Integer
        Try
            If Environment.OSVersion.Version.Major >= 6 Then
                Return GetVistaMasterVolume()
            Else
                Return MMSYS_GetMainVolume()
            End If
        Catch
        End Try

    End Function

    ''' <summary>
    ''' Any exception is discarded, and out-of-range levels are clamped by the helpers.
    ''' </summary>
    Public Sub Mixer_SetMainVolume(ByVal level As Integer)
        Try
            If Environment.OSVersion.Version.Major >= 6 Then
                SetVistaMasterVolume(level)
            Else
                MMSYS_SetMainVolume(level)
            End If
        Catch
        End Try

    End Sub


    ''' <summary>
    ''' Any exception is discarded, and the function then yields False.
    ''' </summary>
    Public Function Mixer_GetMainMute() As Boolean
        Try
            If Environment.OSVersion.Version.Major >= 6 Then
                Return GetVistaMasterMute()
            Else
                Return MMSYS_GetMainMute()
            End If
        Catch
        End Try

    End Function

    Public Sub Mixer_SetMainMute(ByVal boolMute As Boolean)
        Try
            If Environment.OSVersion.Version.Major >= 6 Then
                SetVistaMasterMute(boolMute)
            Else
                MMSYS_SetMainMute(boolMute)
            End If
        Catch
        End Try
    End Sub


#Region "Extend Function"
    ''' <summary>
    ''' Wave change main mixer volume with correction - close to linear
    ''' </summary>
    ''' <param name="delta">number by wich will be increased master volume(can be negative) , use oly integers, no rational numbers </param>
    ''' <remarks></remarks>
    Public Sub Mixer_ChangeMainVolume(ByVal delta As Double)
        ' Scales the step by the current level so that changes feel roughly linear, with a minimum
        ' step of 1 in the sign of delta.
        Try
            Dim Level As Integer = If(Environment.OSVersion.Version.Major >= 6, GetVistaMasterVolume(), MMSYS_GetMainVolume())
            ' Level 40 and delta 5 give x = 40 * 0.01 * 5 = 2, so the new level is 42. Level 10
            ' and delta 5 give 0.5, which is raised to 1, so the new level is 11.
            Dim x As Double = Level * 0.01 * Math.Abs(delta)
            If x < 1 Then x = 1
            delta = x * Math.Sign(delta)
            ' Level + delta is a Double that is rounded into the Integer. For example, 50 + 1.5 =
            ' 51.5 becomes 52. A result below 0 or above 100 is clamped by the setter.
            Level = Level + delta
            Mixer_SetMainVolume(Level)
        Catch
        End Try

    End Sub

    ''' <summary>
    '''  SetApplicationVolumeToMax is for Windows V to new up to max specific volume for application in mixer
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Mixer_SetApplicationVolumeToMax()
        Try
            If Environment.OSVersion.Version.Major >= 6 Then
                ' On version 6 and above this runs the winmm path at full scale. The Core Audio
                ' master volume is not touched here.
                MMSYS_SetMainVolume(100)
            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Reads the mute state and writes its opposite. If the read fails, it yields False, so the
    ''' method then mutes.
    ''' </summary>
    Public Sub Mixer_ToggleMainMute()
        Try

            If Mixer_GetMainMute() Then
                Mixer_SetMainMute(False)
            Else
                Mixer_SetMainMute(True)
            End If
        Catch
        End Try
    End Sub

#End Region

#End Region

End Module
