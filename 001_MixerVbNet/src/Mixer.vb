''' <summary>
''' Opens one Windows multimedia mixer device through winmm.dll, walks its lines and controls, and
''' exposes simple setters and getters for a handful of them. MixerInit opens the device into hmixer
''' and reads its caps. GetAllControls then queries every destination line and each source connected
''' to it, and GetLineControls copies each line's controls out of an unmanaged buffer. AssignControl
''' stores each control in a public CTRL_ field, chosen by destination index, component type,
''' control type and, for some lines, a case-insensitive match on the line name. The public Mixer_
''' and SelectMuxInput_ routines pass those stored control IDs to helpers that pin a small managed
''' details array for one mixerSetControlDetails or mixerGetControlDetails call. MixerInit must
''' succeed before any of them is used, and MixerEnd closes the handle and frees what VarPtr and
''' VarPtr_Int pinned.
''' </summary>
Public Module Mixer
   ''' <summary>
   ''' Target record embedded at the end of MIXERLINE; szPname is marshaled inline as 32 characters,
   ''' so the structure has a fixed size inside the line record.
   ''' </summary>
   Public Structure Target
      Dim dwType As Integer
      Dim dwDeviceID As Integer
      Dim wMid As Short
      Dim wPid As Short
      Dim vDriverVersion As Integer
      <VBFixedString(32), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=32)> Public szPname() As Char ' specifichiamo la lunghezza della stringa
   End Structure

   ''' <summary>
   ''' Detail entry for switch and list controls; SelectMuxInput fills an array of these, one per
   ''' mux item, and Len of one entry, 4 bytes, becomes cbDetails.
   ''' </summary>
   Public Structure MIXERCONTROLDETAILS_BOOLEAN
      Dim fValue As Integer               ' Boolean value - must be 0 (false) or 1 (true)
   End Structure

   ''' <summary>
   ''' Detail entry layout for a list control's item text: two 4-byte parameters followed by a
   ''' 64-character inline name.
   ''' </summary>
   Public Structure MIXERCONTROLDETAILS_LISTTEXT
      Dim dwParam1 As Integer
      Dim dwParam2 As Integer
      <VBFixedString(64), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=64)> Public szName() As Char ' specifichiamo la lunghezza della stringa
   End Structure

   Public Structure MIXERCONTROLDETAILS_SIGNED
      Dim lValue As Integer               ' Signed value
   End Structure

   ''' <summary>
   ''' Detail entry the volume, mute and read helpers use; its single 4-byte field makes Len(v(0))
   ''' equal 4, the per-channel stride the driver walks through paDetails.
   ''' </summary>
   Public Structure MIXERCONTROLDETAILS_UNSIGNED
      Dim dwValue As Integer              ' Unsigned value
   End Structure

   ''' <summary>
   ''' The pointer fields here and in MIXERCONTROLDETAILS are IntPtr, as wide as the process's
   ''' addresses.
   ''' </summary>
   Public Structure MIXERLINECONTROLS
      Dim cbStruct As Integer             ' Size of the MIXERLINECONTROLS structure
      Dim dwLineID As Integer             ' Mixer line for which to get control(s)
      Dim dwControl As Integer            ' MIXER_GETLINECONTROLSF_ONEBYID or MIXER_GETLINECONTROLSF_ONEBYTYPE
      Dim cControls As Integer            ' Count of controls pointed to by pamxctrl
      Dim cbmxctrl As Integer             ' Size in bytes of a MIXERCONTROL structure in the buffer pointed  to by pamxctrl
      Dim pamxctrl As IntPtr              ' Pointer to first MIXERCONTROL structure for info to be returned
   End Structure

   ''' <summary>
   ''' Filled by mixerGetDevCaps in MixerInit; cDestinations is the loop bound in GetAllControls, so
   ''' these caps must be read before controls are enumerated.
   ''' </summary>
   Public Structure MIXERCAPS
      Public wMid As Short
      Public wPid As Short
      Public vDriverVersion As Integer
      <VBFixedString(32), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=32)> Public szPname() As Char ' specifichiamo la lunghezza della stringa
      Public fdwSupport As Integer
      Public cDestinations As Integer
   End Structure

   ''' <summary>
   ''' Line record used by mixerGetLineInfo: the caller sets cbStruct and dwDestination, plus
   ''' dwSource for a source query, and the call fills in dwLineID, dwComponentType, cConnections,
   ''' cControls and the names that AssignControl matches against.
   ''' </summary>
   Public Structure MIXERLINE
      Dim cbStruct As Integer           'Size of MIXERLINE structure
      Dim dwDestination As Integer        'Zero based destination index
      Dim dwSource As Integer             'Zero based source index (is source #?)
      Dim dwLineID As Integer             'Unique line id
      Dim fdwLine As Integer              'State/information about line
      Dim dwUser As Integer               'Driver specific information
      Dim dwComponentType As Integer      'Component type line connects to
      Dim cChannels As Integer            'Number of channels line supports
      Dim cConnections As Integer         'Number of connections (possible)
      Dim cControls As Integer            'Number of controls at this line
      <VBFixedArray(MIXER_SHORT_NAME_CHARS), MarshalAs(UnmanagedType.ByValArray, SizeConst:=MIXER_SHORT_NAME_CHARS)> Public szShortName() As Byte
      <VBFixedArray(MIXER_LONG_NAME_CHARS), MarshalAs(UnmanagedType.ByValArray, SizeConst:=MIXER_LONG_NAME_CHARS)> Public szName() As Byte
      Dim lpTarget As Target
      ''' <summary>
      ''' ReDim takes an upper bound, so the arrays get MIXER_SHORT_NAME_CHARS + 1 and
      ''' MIXER_LONG_NAME_CHARS + 1 elements, 17 and 65.
      ''' </summary>
      Public Sub Initialize()
         ReDim szShortName(MIXER_SHORT_NAME_CHARS)
         ReDim szName(MIXER_LONG_NAME_CHARS)
      End Sub
   End Structure

   ''' <summary>
   ''' Control record copied out of the unmanaged buffer in GetLineControls. Its marshaled size is 5
   ''' ints, 16 + 64 name bytes, 2 ints and 11 reserved ints, 152 bytes. That size is the stride
   ''' used to step through the buffer, so changing any SizeConst here shifts every later record.
   ''' </summary>
   Public Structure MIXERCONTROL
      Dim cbStruct As Integer          ' Size of MIXERCONTROL structure
      Dim dwControlID As Integer       ' Unique control id for mixer device
      Dim dwControlType As Integer     ' MIXERCONTROL_CONTROLTYPE_xxx
      Dim fdwControl As Integer        ' MIXERCONTROL_CONTROLF_xxx
      Dim cMultipleItems As Integer    ' If MIXERCONTROL_CONTROLF_MULTIPLE set
      <VBFixedArray(MIXER_SHORT_NAME_CHARS), MarshalAs(UnmanagedType.ByValArray, SizeConst:=MIXER_SHORT_NAME_CHARS)> Public szShortName() As Byte
      <VBFixedArray(MIXER_LONG_NAME_CHARS), MarshalAs(UnmanagedType.ByValArray, SizeConst:=MIXER_LONG_NAME_CHARS)> Public szName() As Byte
      Dim lMinimum As Integer          ' Signed minimum for value
      Dim lMaximum As Integer          ' Signed maximum for value
      ''' <summary>
      ''' VBFixedArray(10) means indexes 0 to 10, eleven elements, which matches the SizeConst of 11
      ''' used for marshaling and the ReDim in Initialize.
      ''' </summary>
      <VBFixedArray(10), MarshalAs(UnmanagedType.ByValArray, SizeConst:=11)> Public reserved() As Integer
      Public Sub Initialize()
         ReDim szShortName(MIXER_SHORT_NAME_CHARS)
         ReDim szName(MIXER_LONG_NAME_CHARS)
         ReDim reserved(10)
      End Sub
   End Structure

   ''' <summary>
   ''' Request block for getting or setting control details. The helpers point paDetails at a pinned
   ''' managed array and set cChannels and cbDetails, so the driver reads cChannels entries of
   ''' cbDetails bytes each, multiplied by item for multiple-item controls.
   ''' </summary>
   Public Structure MIXERCONTROLDETAILS
      Dim cbStruct As Integer       ' Size of MIXERCONTROLDETAILS structure
      Dim dwControlID As Integer    ' Control id to get/set details on
      Dim cChannels As Integer      ' Number of channels in paDetails array
      Dim item As Integer           ' hwndOwner or cMultipleItems
      Dim cbDetails As Integer      ' Size of _one_ details_XX struct
      Dim paDetails As IntPtr       ' Pointer to array of details_XX structs
   End Structure

   ''' <summary>
   ''' The A-suffixed aliases select the ANSI entry points, whose name fields are single bytes; that
   ''' is why StringFromCharArray reads MIXERLINE and MIXERCONTROL names one byte per character.
   ''' Handles and IDs are passed as 32-bit Integer.
   ''' </summary>
   Public Declare Function mixerGetNumDevs Lib "winmm.dll" () As Integer
   Public Declare Function mixerGetID Lib "winmm.dll" (ByVal hmxobj As Integer, ByRef pumxID As Integer, ByVal fdwId As Integer) As Integer
   Public Declare Function mixerGetDevCaps Lib "winmm.dll" Alias "mixerGetDevCapsA" (ByVal uMxId As Integer, ByRef pmxcaps As MIXERCAPS, ByVal cbmxcaps As Integer) As Integer
   Public Declare Function mixerMessage Lib "winmm.dll" (ByVal hmx As Integer, ByVal uMsg As Integer, ByVal dwParam1 As Integer, ByVal dwParam2 As Integer) As Integer
   ''' <summary>
   ''' Returns 0 (MMSYSERR_NOERROR) on success and writes the handle into phmx; MixerInit treats any
   ''' nonzero result as failure.
   ''' </summary>
   Public Declare Function mixerOpen Lib "winmm.dll" (ByRef phmx As Integer, ByVal uMxId As Integer, ByVal dwCallback As Integer, ByVal dwInstance As Integer, ByVal fdwOpen As Integer) As Integer
   Public Declare Function mixerClose Lib "winmm.dll" (ByVal hmx As Integer) As Integer
   Public Declare Function mixerSetControlDetails Lib "winmm.dll" (ByVal hmxobj As Integer, ByRef pmxcd As MIXERCONTROLDETAILS, ByVal fdwDetails As Integer) As Integer
   Public Declare Function mixerGetControlDetails Lib "winmm.dll" Alias "mixerGetControlDetailsA" (ByVal hmxobj As Integer, ByRef pmxcd As MIXERCONTROLDETAILS, ByVal fdwDetails As Integer) As Integer
   Public Declare Function mixerGetLineControls Lib "winmm.dll" Alias "mixerGetLineControlsA" (ByVal hmxobj As Integer, ByRef pmxlc As MIXERLINECONTROLS, ByVal fdwControls As Integer) As Integer
   Public Declare Function mixerGetLineInfo Lib "winmm.dll" Alias "mixerGetLineInfoA" (ByVal hmxobj As Integer, ByRef pmxl As MIXERLINE, ByVal fdwInfo As Integer) As Integer

   Public Const MMSYSERR_NOERROR As Short = 0

   Public Const MAXPNAMELEN As Short = 32

   Public Const MIXER_LONG_NAME_CHARS As Short = 64
   Public Const MIXER_SHORT_NAME_CHARS As Short = 16

   ''' <summary>
   ''' Flags for mixerGetLineInfo: DESTINATION reads dwDestination, and SOURCE reads dwDestination
   ''' and dwSource. GetAllControls issues one query of each kind.
   ''' </summary>
   Public Const MIXER_GETLINEINFOF_DESTINATION As Short = &H0
   Public Const MIXER_GETLINEINFOF_SOURCE As Short = &H1
   Public Const MIXER_GETLINEINFOF_LINEID As Short = &H2
   Public Const MIXER_GETLINEINFOF_COMPONENTTYPE As Short = &H3
   Public Const MIXER_GETLINEINFOF_TARGETTYPE As Short = &H4
   Public Const MIXER_GETLINEINFOF_QUERYMASK As Short = &HF

   Public Const MIXER_GETCONTROLDETAILSF_VALUE As Short = &H0

   Public Const MIXER_SETCONTROLDETAILSF_VALUE As Short = &H0

   Public Const MIXER_GETLINECONTROLSF_ALL As Short = &H0
   Public Const MIXER_GETLINECONTROLSF_ONEBYID As Short = &H1
   Public Const MIXER_GETLINECONTROLSF_ONEBYTYPE As Short = &H2
   Public Const MIXER_GETLINECONTROLSF_QUERYMASK As Short = &HF

   Public Const MMIO_READ As Short = &H0      ' Open file for reading only.
   Public Const MMIO_FINDCHUNK As Short = &H10
   Public Const MMIO_FINDRIFF As Short = &H20

   ''' <summary>
   ''' MIXERR_BASE is declared after its first use, which VB allows for constants; these evaluate to
   ''' 1024, 1025 and 1026.
   ''' </summary>
   Public Const MIXERR_INVALLINE As Short = (MIXERR_BASE + 0)
   Public Const MIXERR_BASE As Short = 1024
   Public Const MIXERR_INVALCONTROL As Short = (MIXERR_BASE + 1)
   Public Const MIXERR_INVALVALUE As Short = (MIXERR_BASE + 2)
   Public Const MIXERR_LASTERROR As Short = (MIXERR_BASE + 2)

   Public Const MIXERLINE_LINEF_ACTIVE As Short = &H1
   Public Const MIXERLINE_LINEF_DISCONNECTED As Integer = &H8000
   Public Const MIXERLINE_LINEF_SOURCE As Integer = &H80000000

   Public Const MIXERLINE_TARGETTYPE_UNDEFINED As Short = 0
   Public Const MIXERLINE_TARGETTYPE_WAVEOUT As Short = 1
   Public Const MIXERLINE_TARGETTYPE_WAVEIN As Short = 2
   Public Const MIXERLINE_TARGETTYPE_MIDIOUT As Short = 3
   Public Const MIXERLINE_TARGETTYPE_MIDIIN As Short = 4
   Public Const MIXERLINE_TARGETTYPE_AUX As Short = 5

   ''' <summary>
   ''' Source component types start at &amp;H1000 and destination types at 0, so AssignControl can
   ''' tell the kind of line from dwComponentType alone: DST_SPEAKERS is 4, DST_WAVEIN is 7,
   ''' SRC_WAVEOUT is &amp;H1008 and SRC_ANALOG is &amp;H100A.
   ''' </summary>
   Public Const MIXERLINE_COMPONENTTYPE_SRC_FIRST As Integer = &H1000
   Public Const MIXERLINE_COMPONENTTYPE_DST_FIRST As Short = &H0
   Public Const MIXERLINE_COMPONENTTYPE_DST_UNDEFINED As Integer = (MIXERLINE_COMPONENTTYPE_DST_FIRST + 0)
   Public Const MIXERLINE_COMPONENTTYPE_DST_DIGITAL As Integer = (MIXERLINE_COMPONENTTYPE_DST_FIRST + 1)
   Public Const MIXERLINE_COMPONENTTYPE_DST_LINE As Integer = (MIXERLINE_COMPONENTTYPE_DST_FIRST + 2)
   Public Const MIXERLINE_COMPONENTTYPE_DST_MONITOR As Integer = (MIXERLINE_COMPONENTTYPE_DST_FIRST + 3)
   Public Const MIXERLINE_COMPONENTTYPE_DST_SPEAKERS As Integer = (MIXERLINE_COMPONENTTYPE_DST_FIRST + 4)
   Public Const MIXERLINE_COMPONENTTYPE_DST_HEADPHONES As Integer = (MIXERLINE_COMPONENTTYPE_DST_FIRST + 5)
   Public Const MIXERLINE_COMPONENTTYPE_DST_TELEPHONE As Integer = (MIXERLINE_COMPONENTTYPE_DST_FIRST + 6)
   Public Const MIXERLINE_COMPONENTTYPE_DST_WAVEIN As Integer = (MIXERLINE_COMPONENTTYPE_DST_FIRST + 7)
   Public Const MIXERLINE_COMPONENTTYPE_DST_VOICEIN As Integer = (MIXERLINE_COMPONENTTYPE_DST_FIRST + 8)
   Public Const MIXERLINE_COMPONENTTYPE_DST_LAST As Integer = (MIXERLINE_COMPONENTTYPE_DST_FIRST + 8)

   ''' <summary>
   ''' The SRC_ constants are Decimal; when AssignControl compares them with the Integer
   ''' dwComponentType, the Integer widens to Decimal, so the match is an exact numeric one.
   ''' </summary>
   Public Const MIXERLINE_COMPONENTTYPE_SRC_ANALOG As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 10)
   Public Const MIXERLINE_COMPONENTTYPE_SRC_AUXILIARY As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 9)
   Public Const MIXERLINE_COMPONENTTYPE_SRC_COMPACTDISC As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 5)
   Public Const MIXERLINE_COMPONENTTYPE_SRC_DIGITAL As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 1)
   Public Const MIXERLINE_COMPONENTTYPE_SRC_LINE As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 2)
   Public Const MIXERLINE_COMPONENTTYPE_SRC_SYNTHESIZER As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 4)
   Public Const MIXERLINE_COMPONENTTYPE_SRC_UNDEFINED As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 0)
   Public Const MIXERLINE_COMPONENTTYPE_SRC_WAVEOUT As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 8)
   ''' <summary>
   ''' Several names below alias ones above with the same offset: I25InVol equals DIGITAL
   ''' (&amp;H1001), LINEVol equals LINE, MIDIVol equals SYNTHESIZER, CDVol equals COMPACTDISC,
   ''' WAVEDSVol equals WAVEOUT (&amp;H1008) and AUXVol equals AUXILIARY.
   ''' </summary>
   Public Const MIXERLINE_COMPONENTTYPE_SRC_I25InVol As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 1)
   Public Const MIXERLINE_COMPONENTTYPE_SRC_LINEVol As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 2)
   Public Const MIXERLINE_COMPONENTTYPE_SRC_MICROPHONE As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 3)
   Public Const MIXERLINE_COMPONENTTYPE_SRC_MIDIVol As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 4)
   Public Const MIXERLINE_COMPONENTTYPE_SRC_CDVol As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 5)
   Public Const MIXERLINE_COMPONENTTYPE_SRC_TELEPHONE As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 6)
   Public Const MIXERLINE_COMPONENTTYPE_SRC_PCSPEAKER As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 7)
   Public Const MIXERLINE_COMPONENTTYPE_SRC_WAVEDSVol As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 8)
   Public Const MIXERLINE_COMPONENTTYPE_SRC_AUXVol As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 9)
   Public Const MIXERLINE_COMPONENTTYPE_SRC_LAST As Decimal = (MIXERLINE_COMPONENTTYPE_SRC_FIRST + 10)

   ''' <summary>
   ''' A control type packs the class in the top 4 bits, the subclass in the next 4, the units in
   ''' bits 16 to 23 and an index in the low 16 bits; the masks below pick out those fields.
   ''' </summary>
   Public Const MIXERCONTROL_CT_CLASS_MASK As Integer = &HF0000000
   Public Const MIXERCONTROL_CT_CLASS_CUSTOM As Short = &H0
   Public Const MIXERCONTROL_CT_CLASS_METER As Integer = &H10000000
   Public Const MIXERCONTROL_CT_CLASS_SWITCH As Integer = &H20000000
   Public Const MIXERCONTROL_CT_CLASS_NUMBER As Integer = &H30000000
   Public Const MIXERCONTROL_CT_CLASS_SLIDER As Integer = &H40000000
   Public Const MIXERCONTROL_CT_CLASS_FADER As Integer = &H50000000
   Public Const MIXERCONTROL_CT_CLASS_TIME As Integer = &H60000000
   Public Const MIXERCONTROL_CT_CLASS_LIST As Integer = &H70000000

   Public Const MIXERCONTROL_CT_SUBCLASS_MASK As Integer = &HF000000

   Public Const MIXERCONTROL_CT_SC_METER_POLLED As Short = &H0
   Public Const MIXERCONTROL_CT_SC_SWITCH_BOOLEAN As Short = &H0
   Public Const MIXERCONTROL_CT_SC_TIME_MICROSECS As Short = &H0
   Public Const MIXERCONTROL_CT_SC_LIST_SINGLE As Short = &H0
   Public Const MIXERCONTROL_CT_SC_SWITCH_BUTTON As Integer = &H1000000
   Public Const MIXERCONTROL_CT_SC_TIME_MILLISECS As Integer = &H1000000
   Public Const MIXERCONTROL_CT_SC_LIST_MULTIPLE As Integer = &H1000000

   Public Const MIXERCONTROL_CT_UNITS_MASK As Integer = &HFF0000
   Public Const MIXERCONTROL_CT_UNITS_CUSTOM As Short = &H0
   Public Const MIXERCONTROL_CT_UNITS_BOOLEAN As Integer = &H10000
   Public Const MIXERCONTROL_CT_UNITS_SIGNED As Integer = &H20000
   Public Const MIXERCONTROL_CT_UNITS_UNSIGNED As Integer = &H30000
   Public Const MIXERCONTROL_CT_UNITS_DECIBELS As Integer = &H40000
   Public Const MIXERCONTROL_CT_UNITS_PERCENT As Integer = &H50000

   Public Const MIXERCONTROL_CONTROLF_UNIFORM As Short = &H1
   Public Const MIXERCONTROL_CONTROLF_MULTIPLE As Short = &H2
   Public Const MIXERCONTROL_CONTROLF_DISABLED As Integer = &H80000000

   ''' <summary>
   ''' OnlyFlags_MASK is &amp;HFFFF, 65535, which the Mixer_Set routines use as full scale when
   ''' turning a 0 to 100 level into a raw volume.
   ''' </summary>
   Public Const MIXERCONTROL_NoFlags_MASK As Integer = &HFFFF0000
   Public Const MIXERCONTROL_OnlyFlags_MASK As Integer = &HFFFF

   ''' <summary>
   ''' FADER is &amp;H50000000 Or &amp;H30000 = &amp;H50030000, so VOLUME is &amp;H50030001, BASS
   ''' &amp;H50030002 and TREBLE &amp;H50030003.
   ''' </summary>
   Public Const MIXERCONTROL_CONTROLTYPE_FADER As Integer = (MIXERCONTROL_CT_CLASS_FADER Or MIXERCONTROL_CT_UNITS_UNSIGNED)
   Public Const MIXERCONTROL_CONTROLTYPE_BASS As Integer = (MIXERCONTROL_CONTROLTYPE_FADER + 2)
   ''' <summary>
   ''' BOOLEAN is &amp;H20000000 Or 0 Or &amp;H10000 = &amp;H20010000, which gives MUTE
   ''' &amp;H20010002, LOUDNESS &amp;H20010004 and MONO (MUTE + 4) &amp;H20010006.
   ''' </summary>
   Public Const MIXERCONTROL_CONTROLTYPE_BOOLEAN As Integer = (MIXERCONTROL_CT_CLASS_SWITCH Or MIXERCONTROL_CT_SC_SWITCH_BOOLEAN Or MIXERCONTROL_CT_UNITS_BOOLEAN)
   Public Const MIXERCONTROL_CONTROLTYPE_TREBLE As Integer = (MIXERCONTROL_CONTROLTYPE_FADER + 3)
   Public Const MIXERCONTROL_CONTROLTYPE_VOLUME As Integer = (MIXERCONTROL_CONTROLTYPE_FADER + 1)
   Public Const MIXERCONTROL_CONTROLTYPE_MUTE As Integer = (MIXERCONTROL_CONTROLTYPE_BOOLEAN + 2)
   Public Const MIXERCONTROL_CONTROLTYPE_MONO As Integer = MIXERCONTROL_CONTROLTYPE_MUTE + 4
   Public Const MIXERCONTROL_CONTROLTYPE_LOUDNESS As Integer = (MIXERCONTROL_CONTROLTYPE_BOOLEAN + 4)
   Public Const MIXERCONTROL_CONTROLTYPE_SLIDER As Integer = (MIXERCONTROL_CT_CLASS_SLIDER Or MIXERCONTROL_CT_CLASS_SWITCH Or MIXERCONTROL_CT_UNITS_SIGNED)
   Public Const MIXERCONTROL_CONTROLTYPE_EQUALIZER As Integer = MIXERCONTROL_CT_CLASS_SLIDER
   ''' <summary>
   ''' SINGLESELECT is the bare switch class &amp;H20000000, so MUX, which AssignControl matches for
   ''' the record selector and several record inputs, is &amp;H20000001.
   ''' </summary>
   Public Const MIXERCONTROL_CONTROLTYPE_SINGLESELECT As Integer = MIXERCONTROL_CT_CLASS_SWITCH
   Public Const MIXERCONTROL_CONTROLTYPE_MUX As Integer = (MIXERCONTROL_CONTROLTYPE_SINGLESELECT + 1)
   Public Const MIXERCONTROL_CONTROLTYPE_MULTIPLESELECT As Integer = MIXERCONTROL_CT_CLASS_LIST
   Public Const MIXERCONTROL_CONTROLTYPE_MIXER As Integer = (MIXERCONTROL_CONTROLTYPE_MULTIPLESELECT + 1)
   Public Const MIXERCONTROL_CONTROLTYPE_MICROTIME As Integer = MIXERCONTROL_CT_CLASS_LIST
   Public Const MIXERCONTROL_CONTROLTYPE_MILLITIME As Integer = MIXERCONTROL_CONTROLTYPE_MICROTIME
   Public Const MIXERCONTROL_CONTROLTYPE_PERCENT As Integer = (MIXERCONTROL_CT_CLASS_NUMBER Or MIXERCONTROL_CT_UNITS_PERCENT)
   Public Const MIXERCONTROL_CONTROLTYPE_SIGNED As Integer = (MIXERCONTROL_CT_CLASS_NUMBER Or MIXERCONTROL_CT_UNITS_SIGNED)
   Public Const MIXERCONTROL_CONTROLTYPE_UNSIGNED As Integer = (MIXERCONTROL_CT_CLASS_NUMBER Or MIXERCONTROL_CT_UNITS_UNSIGNED)
   Public Const MIXERCONTROL_CONTROLTYPE_DECIBELS As Integer = (MIXERCONTROL_CT_CLASS_NUMBER Or MIXERCONTROL_CT_UNITS_DECIBELS)
   Public Const MIXERCONTROL_CONTROLTYPE_PAN As Integer = (MIXERCONTROL_CONTROLTYPE_SLIDER + 1)
   Public Const MIXERCONTROL_CONTROLTYPE_QSOUNDPAN As Integer = (MIXERCONTROL_CONTROLTYPE_SLIDER + 2)
   ''' <summary>
   ''' PEAKMETER refers to SIGNEDMETER, declared two lines below. SIGNEDMETER is &amp;H10000000 Or
   ''' &amp;H20000 = &amp;H10020000, so PEAKMETER, the type stored in CTRL_Meter, is &amp;H10020001.
   ''' </summary>
   Public Const MIXERCONTROL_CONTROLTYPE_PEAKMETER As Integer = (MIXERCONTROL_CONTROLTYPE_SIGNEDMETER + 1)
   Public Const MIXERCONTROL_CONTROLTYPE_BOOLEANMETER As Integer = (MIXERCONTROL_CT_CLASS_METER Or MIXERCONTROL_CT_SC_METER_POLLED Or MIXERCONTROL_CT_UNITS_BOOLEAN)
   Public Const MIXERCONTROL_CONTROLTYPE_SIGNEDMETER As Integer = (MIXERCONTROL_CT_CLASS_METER Or MIXERCONTROL_CT_SC_METER_POLLED Or MIXERCONTROL_CT_UNITS_SIGNED)
   Public Const MIXERCONTROL_CONTROLTYPE_UNSIGNEDMETER As Integer = (MIXERCONTROL_CT_CLASS_METER Or MIXERCONTROL_CT_SC_METER_POLLED Or MIXERCONTROL_CT_UNITS_UNSIGNED)
   Public Const MIXERCONTROL_CONTROLTYPE_BUTTON As Integer = (MIXERCONTROL_CT_CLASS_SWITCH Or MIXERCONTROL_CT_SC_SWITCH_BUTTON Or MIXERCONTROL_CT_UNITS_BOOLEAN)
   Public Const MIXERCONTROL_CONTROLTYPE_STEREOENH As Integer = (MIXERCONTROL_CT_CLASS_SWITCH Or MIXERCONTROL_CT_SC_SWITCH_BUTTON Or MIXERCONTROL_CT_UNITS_BOOLEAN)
   Public Const MIXERCONTROL_CONTROLTYPE_CUSTOM As Integer = (MIXERCONTROL_CT_CLASS_CUSTOM Or MIXERCONTROL_CT_UNITS_CUSTOM)

   '----------------------Mixer Control-values
   Public CTRL_Master_Volume As MIXERCONTROL
   ''' <summary>
   ''' Each CTRL_ field holds a copy of a MIXERCONTROL that AssignControl matched. A field never
   ''' matched keeps its default value with dwControlID 0, and a later match for the same field
   ''' replaces an earlier one.
   ''' </summary>
   Public CTRL_Master_Mute As MIXERCONTROL
   'Volumes
   Public CTRL_FrontRear_Volume As MIXERCONTROL
   Public CTRL_Front_Volume As MIXERCONTROL
   Public CTRL_Subwoofer_Volume As MIXERCONTROL
   Public CTRL_Center_Volume As MIXERCONTROL
   Public CTRL_Rear_Volume As MIXERCONTROL
   'Mute/Unmute(etc)
   Public CTRL_MicInToCenter As MIXERCONTROL
   Public CTRL_LineInToRear As MIXERCONTROL
   Public CTRL_DigitalOut As MIXERCONTROL
   'Intensity
   Public CTRL_Bass_Volume As MIXERCONTROL
   Public CTRL_Treble_Volume As MIXERCONTROL

   Public CTRL_Meter As MIXERCONTROL
   'Effetti
   Public CTRL_Reverb_Volume As MIXERCONTROL
   Public CTRL_Reverb_HRTF As MIXERCONTROL
   Public CTRL_2D_Volume As MIXERCONTROL
   Public CTRL_3DDepth_Volume As MIXERCONTROL
   Public CTRL_3DDepth_Mute As MIXERCONTROL

   'Volume generale
   Public CTRL_CD_Volume As MIXERCONTROL
   Public CTRL_CD_Mute As MIXERCONTROL
   Public CTRL_LineIn_Volume As MIXERCONTROL
   Public CTRL_LineIn_Mute As MIXERCONTROL
   Public CTRL_Mic_Volume As MIXERCONTROL
   Public CTRL_Mic_Mute As MIXERCONTROL
   Public CTRL_Mic_Boost As MIXERCONTROL
   Public CTRL_PcSpeaker_Volume As MIXERCONTROL
   Public CTRL_PcSpeaker_Mute As MIXERCONTROL
   Public CTRL_Aux_Volume As MIXERCONTROL
   Public CTRL_Aux_Mute As MIXERCONTROL
   Public CTRL_Tel_Volume As MIXERCONTROL
   Public CTRL_Tel_Mute As MIXERCONTROL
   Public CTRL_Wave_Volume As MIXERCONTROL
   Public CTRL_Wave_Mute As MIXERCONTROL
   Public CTRL_Midi_Volume As MIXERCONTROL
   Public CTRL_Midi_Mute As MIXERCONTROL
   Public CTRL_CDdigital_Volume As MIXERCONTROL
   Public CTRL_CDdigital_Mute As MIXERCONTROL
   Public CTRL_SPDIF_Volume As MIXERCONTROL
   Public CTRL_SPDIF_Mute As MIXERCONTROL
   Public CTRL_VideoTV_Volume As MIXERCONTROL
   Public CTRL_VideoTV_Mute As MIXERCONTROL

   ''' <summary>
   ''' CTRL_RecMux is the control that SelectMuxInput_LineIn and SelectMuxInput_ByNumber drive;
   ''' AssignControl fills it from a MUX control on a wave-in component line.
   ''' </summary>
   Public CTRL_RecMux As MIXERCONTROL
   Public CTRL_REC_Volume As MIXERCONTROL
   Public CTRL_REC_Mute As MIXERCONTROL
   Public CTRL_REC_MonoMix_Volume As MIXERCONTROL
   Public CTRL_REC_MonoMix_Mute As MIXERCONTROL
   Public CTRL_REC_StereoMix_Volume As MIXERCONTROL
   Public CTRL_REC_StereoMix_Mute As MIXERCONTROL
   Public CTRL_REC_CD_Volume As MIXERCONTROL
   Public CTRL_REC_CD_Mute As MIXERCONTROL
   Public CTRL_REC_Mic_Volume As MIXERCONTROL
   Public CTRL_REC_Mic_Mute As MIXERCONTROL
   Public CTRL_REC_Mic_Boost As MIXERCONTROL
   Public CTRL_REC_Aux_Volume As MIXERCONTROL
   Public CTRL_REC_Tel_Volume As MIXERCONTROL
   Public CTRL_REC_Wave_Volume As MIXERCONTROL
   Public CTRL_REC_Midi_Volume As MIXERCONTROL
   Public CTRL_REC_CDdigital_Volume As MIXERCONTROL
   Public CTRL_REC_SPDIF_Volume As MIXERCONTROL
   Public CTRL_REC_SPDIF_Mute As MIXERCONTROL
   Public CTRL_REC_SPDIF_Monitor As MIXERCONTROL
   Public CTRL_REC_WhatYouHear_Volume As MIXERCONTROL
   Public CTRL_REC_VideoTV_Volume As MIXERCONTROL
   ''' <summary>
   ''' Nothing for a structure is its default value, so this field starts like the others, with
   ''' every member zero.
   ''' </summary>
   Public CTRL_REC_LineIn_Volume As MIXERCONTROL = Nothing

   Public REC_CD_MuxIndex As Integer
   Public REC_LineIn_MuxIndex As Integer
   Public REC_Mic_MuxIndex As Integer
   Public REC_Aux_MuxIndex As Integer
   Public REC_Tel_MuxIndex As Integer
   Public REC_Wave_MuxIndex As Integer
   Public REC_Midi_MuxIndex As Integer
   Public REC_CDdigital_MuxIndex As Integer
   Public REC_SPDIF_MuxIndex As Integer
   Public REC_WhatYouHear_MuxIndex As Integer

   ''' <summary>
   ''' hmixer is written by mixerOpen in MixerInit and passed to every later winmm call until
   ''' MixerEnd closes it.
   ''' </summary>
   Public hmixer As Integer
   Public mCaps As MIXERCAPS
   ''' <summary>
   ''' numControls is reset to 0 in MixerInit and raised by one for each control GetLineControls
   ''' hands to AssignControl, matched or not.
   ''' </summary>
   Public numControls As Integer
   ''' <summary>
   ''' Builds a string from an ANSI name buffer one byte at a time via Chr, stopping at the first
   ''' zero byte. A buffer with a zero at index 2 gives a two-character string, and one with no zero
   ''' gives every byte up to UBound.
   ''' </summary>
   Public Function StringFromCharArray(ByRef ar() As Byte) As String
      Dim a As String = ""
      Dim i As Integer
      For i = 0 To UBound(ar)
         If ar(i) = 0 Then
            Exit For
         Else
            a = a & Chr(ar(i))
         End If
      Next
      Return a
   End Function

   Public Function FixedField(ByVal s As String, ByRef n As Integer) As String 'This function returns a padded or truncated string
      'so that its length is equal to n
      If n > 1 Then
         ' Truncates to n - 1 characters, then pads with spaces to exactly n, so the result always
         ' ends in at least one space. For example, s = "abcdef" with n = 4 gives "abc ", and s =
         ' "ab" with n = 4 gives "ab  "; n of 1 or less gives an empty string.
         s = Left(s, n - 1)
         Return (s & New String(" "c, n - Len(s)))
      Else
         Return ("")
      End If
   End Function

   Public Function Find(ByRef s1 As String, ByRef s2 As String) As Boolean
      ' Case-insensitive substring test (vbTextCompare), so "CD" also matches "cd"; the function
      ' result stays False unless InStr finds s2.
      If InStr(1, s1, s2, vbTextCompare) > 0 Then Find = True
   End Function
   ' Objects pinned by VarPtr and VarPtr_Int stay pinned until MixerEnd.
   Private pinnedHandles As New List(Of GCHandle)

   ''' <summary>
   ''' Pins e and returns its address, converted to a 32-bit value and back to IntPtr. A value-type
   ''' argument is boxed when passed As Object, so the address is that of the box, not of the
   ''' caller's variable.
   ''' </summary>
   Public Function VarPtr(ByVal e As Object) As IntPtr
      Dim GC As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.Alloc(e, System.Runtime.InteropServices.GCHandleType.Pinned)
      Dim GC2 As Int32 = GC.AddrOfPinnedObject.ToInt32
      pinnedHandles.Add(GC)
      Return GC2
   End Function

   ''' <summary>
   ''' Same as VarPtr but returns the address as Integer; GCHandle.Alloc with Pinned accepts only
   ''' objects with blittable layout.
   ''' </summary>
   Public Function VarPtr_Int(ByVal e As Object) As Integer
      Dim GC As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.Alloc(e, System.Runtime.InteropServices.GCHandleType.Pinned)
      Dim GC2 As Integer = GC.AddrOfPinnedObject.ToInt32
      pinnedHandles.Add(GC)
      Return GC2
   End Function

   Private Sub GetAllControls()
      'This method spans every mixer line and, for every line, spans each connection and call the function to get
      'connection "mixer line" (mxl) and call the function that get its controls
      Dim i, j As Integer
      Dim l As New MIXERLINE
      ' One MIXERLINE is reused for every query, and cbStruct is set once, before the loops.
      l.cbStruct = Len(l)
      ' mCaps.cDestinations comes from MixerInit, so for a device with 2 destinations, i takes 0
      ' and 1; each destination's own controls are collected before those of its sources.
      For i = 0 To mCaps.cDestinations - 1
         l.dwDestination = i
         If mixerGetLineInfo(hmixer, l, MIXER_GETLINEINFOF_DESTINATION) = MMSYSERR_NOERROR Then GetLineControls(l)
         ' VB evaluates the For bound once, so the count from the destination query fixes how many
         ' sources are visited, even though each source query overwrites l, cConnections included.
         For j = 0 To l.cConnections - 1
            ' dwDestination is reset on each pass because the previous SOURCE query wrote its own
            ' results back into l.
            l.dwDestination = i
            l.dwSource = j
            If mixerGetLineInfo(hmixer, l, MIXER_GETLINEINFOF_SOURCE) = MMSYSERR_NOERROR Then GetLineControls(l)
         Next j
      Next i
   End Sub
   ''' <summary>
   ''' Asks mixerGetLineControls for every control of one line into an unmanaged buffer of cControls
   ''' * cbmxctrl bytes. It copies each record into a managed array, frees the buffer, then passes
   ''' every control together with its line to AssignControl.
   ''' </summary>
   Private Sub GetLineControls(ByRef mxl As MIXERLINE)
      Dim mctrl() As MIXERCONTROL 'Array for all controls
      Dim mxlc As MIXERLINECONTROLS
      Dim i As Integer
      ' A line with no controls returns here, which keeps mctrl(0) in the Marshal.SizeOf line
      ' below from being out of range.
      If mxl.cControls = 0 Then Exit Sub
      ReDim mctrl(mxl.cControls - 1) 'Load controls collection
      For i = 0 To mxl.cControls - 1
         mctrl(i).cbStruct = Len(mctrl(i))
      Next i
      mxlc.cbStruct = Marshal.SizeOf(mxlc)
      mxlc.dwLineID = mxl.dwLineID
      mxlc.cControls = mxl.cControls
      ' cbmxctrl tells the driver the size of one record and is also the stride used below: with 3
      ' controls, the records are read at offsets 0, 152 and 304.
      mxlc.cbmxctrl = Marshal.SizeOf(mctrl(0))
      mxlc.pamxctrl = Marshal.AllocHGlobal(mxlc.cbmxctrl * mxl.cControls)

      ' MIXER_GETLINECONTROLSF_ALL uses dwLineID and cControls, so dwControl is left at 0.
      mixerGetLineControls(hmixer, mxlc, MIXER_GETLINECONTROLSF_ALL)
      For i = 0 To mxl.cControls - 1
         ' IntPtr plus an Integer offset moves to record i; PtrToStructure builds a fresh
         ' MIXERCONTROL whose arrays are sized by SizeConst.
         mctrl(i) = CType(Marshal.PtrToStructure(mxlc.pamxctrl + i * mxlc.cbmxctrl, GetType(MIXERCONTROL)), MIXERCONTROL)
      Next i
      ' The buffer can be released here because every record has already been copied into mctrl.
      Marshal.FreeHGlobal(mxlc.pamxctrl)
      ' Cycle through all controls
      For i = 0 To mxl.cControls - 1
         numControls = numControls + 1
         AssignControl(mxl, mctrl(i))
      Next i
   End Sub
   Private Sub AssignControl(ByRef ml As MIXERLINE, ByRef mc As MIXERCONTROL)
      'This method insert every control into the "proper" public variable. We need to
      'remember every control so you can read its properties againt without losing
      'names or other info.
      Dim lineName, ctrlName As String
      ' Names are compared as case-insensitive substrings, and the Ifs below are independent
      ' rather than ElseIf. A line whose name contains both "aux" and "pc" therefore sets both the
      ' aux field and the PC speaker field to the same control.
      lineName = StringFromCharArray(ml.szName)
      ctrlName = StringFromCharArray(mc.szName)
      ' Destination 0 is treated as playback and every destination above 0 as recording.
      Select Case ml.dwDestination
         Case 0
            'dwDestination=0 is the Master line
            Select Case ml.dwComponentType
               Case MIXERLINE_COMPONENTTYPE_DST_SPEAKERS 'remember that master line does not have
                  'connections, so it stores direct DESTINATION
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_VOLUME
                        CTRL_Master_Volume = mc
                     Case MIXERCONTROL_CONTROLTYPE_MUTE
                        CTRL_Master_Mute = mc
                     Case MIXERCONTROL_CONTROLTYPE_PEAKMETER
                        CTRL_Meter = mc
                  End Select
               ' SRC_WAVEOUT is &H1008; which field gets the control depends on whether the line
               ' name contains "wave" or "pc".
               Case MIXERLINE_COMPONENTTYPE_SRC_WAVEOUT
                  'dwComponentType=WAVEOUT if we get BUS source
                  ' it covers also the PC speaker, and the special case of Sound Blaster Pro
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_VOLUME
                        If Find(lineName, "wave") Then CTRL_Wave_Volume = mc
                        If Find(lineName, "pc") Then CTRL_PcSpeaker_Volume = mc
                     Case MIXERCONTROL_CONTROLTYPE_MUTE
                        If Find(lineName, "wave") Then CTRL_Wave_Mute = mc
                        If Find(lineName, "pc") Then CTRL_PcSpeaker_Mute = mc
                  End Select
               Case MIXERLINE_COMPONENTTYPE_DST_WAVEIN
                  ' CTRL_RecMux is also set in the recording branch further down; destination 0 is
                  ' enumerated first, so a MUX found on a later destination replaces this one.
                  If mc.dwControlType = MIXERCONTROL_CONTROLTYPE_MUX Then CTRL_RecMux = mc
               Case MIXERLINE_COMPONENTTYPE_SRC_ANALOG
                  'AUX actually embodies Front, Rear, Subwoofer, Center, 3DDepth and Aus
                  ' or direct PC speaker control
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_VOLUME
                        If Find(lineName, "front") Then CTRL_Front_Volume = mc
                        If Find(lineName, "subw") Then CTRL_Subwoofer_Volume = mc
                        If Find(lineName, "center") Then CTRL_Center_Volume = mc
                        If Find(lineName, "rear") Then CTRL_Rear_Volume = mc
                        If Find(lineName, "3d") Then CTRL_3DDepth_Volume = mc
                        If Find(lineName, "aux") Then CTRL_Aux_Volume = mc
                        If Find(lineName, "aus") Then CTRL_Aux_Volume = mc
                        If Find(lineName, "pc") Then CTRL_PcSpeaker_Volume = mc
                     Case MIXERCONTROL_CONTROLTYPE_MUTE
                        If Find(lineName, "3d") Then CTRL_3DDepth_Mute = mc
                        If Find(lineName, "aux") Then CTRL_Aux_Mute = mc
                        If Find(lineName, "aus") Then CTRL_Aux_Mute = mc
                        If Find(lineName, "pc") Then CTRL_PcSpeaker_Mute = mc
                  End Select
               Case MIXERLINE_COMPONENTTYPE_SRC_SYNTHESIZER
                  'only for MIDI Synthesis Chip (Ymf-262)
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_VOLUME
                        CTRL_Midi_Volume = mc
                     Case MIXERCONTROL_CONTROLTYPE_MUTE
                        CTRL_Midi_Mute = mc
                  End Select
               Case MIXERLINE_COMPONENTTYPE_SRC_COMPACTDISC
                  'This line keeps all possible analog inputs of the Red Book CD
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_VOLUME
                        CTRL_CD_Volume = mc
                     Case MIXERCONTROL_CONTROLTYPE_MUTE
                        CTRL_CD_Mute = mc
                  End Select
               Case MIXERLINE_COMPONENTTYPE_SRC_LINE
                  'This can be the Line input (MIDI/Audio Joydstick, LineIn)
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_VOLUME
                        CTRL_LineIn_Volume = mc
                     Case MIXERCONTROL_CONTROLTYPE_MUTE
                        CTRL_LineIn_Mute = mc
                  End Select
               Case MIXERLINE_COMPONENTTYPE_SRC_MICROPHONE
                  ' This is the microphone (but it can be the line input...)
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_VOLUME
                        CTRL_Mic_Volume = mc
                     Case MIXERCONTROL_CONTROLTYPE_MUTE
                        CTRL_Mic_Mute = mc
                  End Select
               ' SRC_FIRST equals SRC_UNDEFINED (&H1000), so this branch catches sources with no
               ' declared type and sorts them by name.
               Case MIXERLINE_COMPONENTTYPE_SRC_FIRST
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_VOLUME
                        If Find(lineName, "CD") Then CTRL_CD_Volume = mc
                        If Find(lineName, "TV") Then CTRL_VideoTV_Volume = mc
                        If Find(lineName, "PDIF") Then CTRL_SPDIF_Volume = mc

                     Case MIXERCONTROL_CONTROLTYPE_MUTE
                        If Find(lineName, "CD") Then CTRL_CD_Mute = mc
                        If Find(lineName, "TV") Then CTRL_VideoTV_Mute = mc
                        If Find(lineName, "PDIF") Then CTRL_SPDIF_Mute = mc

                  End Select
               Case MIXERLINE_COMPONENTTYPE_SRC_DIGITAL 'The DIGITAL SPDif input
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_VOLUME
                        CTRL_SPDIF_Volume = mc
                     Case MIXERCONTROL_CONTROLTYPE_MUTE
                        CTRL_SPDIF_Mute = mc
                  End Select
               Case MIXERLINE_COMPONENTTYPE_SRC_TELEPHONE 'The telephone input
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_VOLUME
                        CTRL_Tel_Volume = mc
                     Case MIXERCONTROL_CONTROLTYPE_MUTE
                        CTRL_Tel_Mute = mc
                  End Select
            End Select
         ' Negative destination indexes match neither Case and are ignored.
         Case Is > 0
            'This part is relative to the Wave Recording appearance of the controls
            'Lines with dwDestination>0 describe record sliders
            'In this areas we put, as privileged slider to access, REC_Volume and REC_Mute Public Variables,
            'with REC_MuxIndex
            Select Case ml.dwComponentType
               Case MIXERLINE_COMPONENTTYPE_SRC_DIGITAL 'I don't actually think that an SPDif Input really exist
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_VOLUME
                        If Find(lineName, "PDIF") Then CTRL_REC_SPDIF_Volume = mc
                        If Find(lineName, "CD") Then CTRL_REC_CDdigital_Volume = mc
                     Case MIXERCONTROL_CONTROLTYPE_MUTE
                        If Find(lineName, "PDIF") Then
                           CTRL_REC_SPDIF_Mute = mc
                        End If
                  End Select
               ' Recording-side analog sources are sorted by name into mono mix, stereo mix, aux
               ' and what-you-hear fields; "senti" and "hear" both lead to the same field.
               Case MIXERLINE_COMPONENTTYPE_SRC_ANALOG 'This line keeps MUX in
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_VOLUME
                        If Find(lineName, "mono mix") Then CTRL_REC_MonoMix_Volume = mc 'In this case, MONO means the sum of left and right
                        If Find(lineName, "stereo mix") Then CTRL_REC_StereoMix_Volume = mc
                        If Find(lineName, "aux") Then CTRL_REC_Aux_Volume = mc
                        If Find(lineName, "aus") Then CTRL_REC_Aux_Volume = mc
                        If Find(lineName, "senti") Then CTRL_REC_WhatYouHear_Volume = mc
                        If Find(lineName, "hear") Then CTRL_REC_WhatYouHear_Volume = mc
                     Case MIXERCONTROL_CONTROLTYPE_MUTE
                        If Find(lineName, "mono mix") Then CTRL_REC_MonoMix_Mute = mc
                        If Find(lineName, "stereo mix") Then CTRL_REC_StereoMix_Mute = mc
                  End Select
               ' For undefined-type recording sources, only controls of MUX type are kept, and the
               ' field is picked by the line name.
               Case MIXERLINE_COMPONENTTYPE_SRC_FIRST
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_MUX
                        If Find(lineName, "TV") Then CTRL_REC_VideoTV_Volume = mc
                        If Find(lineName, "wav") Then CTRL_REC_Wave_Volume = mc
                        If Find(lineName, "PDIF") Then CTRL_REC_SPDIF_Volume = mc
                  End Select
               ' The synthesizer and telephone recording branches likewise keep only MUX-typed
               ' controls.
               Case MIXERLINE_COMPONENTTYPE_SRC_SYNTHESIZER 'This tag obviously means WaveTable FM
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_MUX
                        CTRL_REC_Midi_Volume = mc
                  End Select
               Case MIXERLINE_COMPONENTTYPE_SRC_COMPACTDISC 'The Direct CD Audio Input
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_VOLUME
                        CTRL_REC_CD_Volume = mc
                     Case MIXERCONTROL_CONTROLTYPE_MUTE
                        CTRL_REC_CD_Mute = mc
                  End Select
               Case MIXERLINE_COMPONENTTYPE_SRC_LINE 'The Line Input
                  Select Case mc.dwControlType
                     ' Mixer_SetRECLineInVolume writes two channel values to this control.
                     Case MIXERCONTROL_CONTROLTYPE_VOLUME
                        CTRL_REC_LineIn_Volume = mc
                  End Select
               Case MIXERLINE_COMPONENTTYPE_SRC_MICROPHONE 'The Microphone
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_VOLUME
                        CTRL_REC_Mic_Volume = mc
                     Case MIXERCONTROL_CONTROLTYPE_MUTE
                        CTRL_REC_Mic_Mute = mc
                  End Select
               Case MIXERLINE_COMPONENTTYPE_SRC_TELEPHONE ' TAM
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_MUX
                        CTRL_REC_Tel_Volume = mc
                  End Select
               ' WAVEDSVol has the same value as SRC_WAVEOUT (&H1008), so wave-out-type lines on
               ' the recording side land here and are sorted by "rev" and "2D".
               Case MIXERLINE_COMPONENTTYPE_SRC_WAVEDSVol
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_VOLUME
                        If Find(lineName, "rev") Then CTRL_Reverb_Volume = mc
                        If Find(lineName, "2D") Then CTRL_2D_Volume = mc
                     Case MIXERCONTROL_CONTROLTYPE_MUTE
                        If Find(lineName, "rev") Then
                           CTRL_Reverb_HRTF = mc
                        End If
                  End Select
               Case MIXERLINE_COMPONENTTYPE_DST_WAVEIN ' This is the rec time, and it has two
                  ' Mux controls (mono and stereo rec src) and a unique mute
                  ' In Windows 9x and ME there are often one mux and two mute controls
                  Select Case mc.dwControlType
                     Case MIXERCONTROL_CONTROLTYPE_MUX
                        CTRL_RecMux = mc
                     Case MIXERCONTROL_CONTROLTYPE_MUTE
                        CTRL_REC_Mute = mc
                  End Select
            End Select
      End Select

   End Sub

   ''' <summary>
   ''' Writes one unsigned value with cChannels = 1, which applies it to all channels uniformly. The
   ''' one-element array is pinned only for the length of the mixerSetControlDetails call.
   ''' </summary>
   Private Sub SetVolumeMono(ByRef mxc As MIXERCONTROL, ByVal vol As Integer)
      Dim d As MIXERCONTROLDETAILS
      Dim v() As MIXERCONTROLDETAILS_UNSIGNED
      ReDim v(0)
      ' item carries cMultipleItems from the control, so for a multiple-item control the driver
      ' expects that many entries per channel.
      d.item = mxc.cMultipleItems
      d.dwControlID = mxc.dwControlID
      d.cbStruct = Marshal.SizeOf(d)
      d.cbDetails = Len(v(0))
      ' The pin keeps v at a fixed address while the driver reads it through paDetails; it is
      ' released only after the call returns.
      Dim pin As GCHandle = GCHandle.Alloc(v, GCHandleType.Pinned)
      d.paDetails = pin.AddrOfPinnedObject()
      d.cChannels = 1
      ' v(0) can be filled after paDetails is set because the pointer refers to the pinned array
      ' itself.
      v(0).dwValue = vol
      mixerSetControlDetails(hmixer, d, MIXER_SETCONTROLDETAILSF_VALUE)
      pin.Free()

   End Sub
   ''' <summary>
   ''' Same pattern with two channels: entry 0 is the left value and entry 1 the right, both on the
   ''' 0 to 65535 scale the Mixer_Set routines produce.
   ''' </summary>
   Private Sub SetVolumeStereo(ByRef mxc As MIXERCONTROL, ByVal volL As Integer, ByVal volR As Integer)
      Dim d As MIXERCONTROLDETAILS
      Dim v(1) As MIXERCONTROLDETAILS_UNSIGNED
      d.item = mxc.cMultipleItems
      d.dwControlID = mxc.dwControlID
      d.cbStruct = Marshal.SizeOf(d)
      d.cbDetails = Len(v(0))
      Dim pin As GCHandle = GCHandle.Alloc(v, GCHandleType.Pinned)
      d.paDetails = pin.AddrOfPinnedObject()
      d.cChannels = 2
      v(0).dwValue = volL
      v(1).dwValue = volR
      mixerSetControlDetails(hmixer, d, MIXER_SETCONTROLDETAILSF_VALUE)
      pin.Free()

   End Sub
   ''' <summary>
   ''' Writes one 4-byte value, the mute argument as given, with item 0 and cChannels 1, so all
   ''' channels get the same state.
   ''' </summary>
   Private Sub SetMute(ByRef mxc As MIXERCONTROL, ByVal mute As Integer)
      Dim d As MIXERCONTROLDETAILS
      Dim v(0) As MIXERCONTROLDETAILS_UNSIGNED
      d.item = 0
      d.dwControlID = mxc.dwControlID
      d.cbStruct = Marshal.SizeOf(d)
      d.cbDetails = Len(v(0))
      Dim pin As GCHandle = GCHandle.Alloc(v, GCHandleType.Pinned)
      d.paDetails = pin.AddrOfPinnedObject()
      d.cChannels = 1
      v(0).dwValue = mute
      mixerSetControlDetails(hmixer, d, MIXER_SETCONTROLDETAILSF_VALUE)
      pin.Free()

   End Sub
   ''' <summary>
   ''' Reads the control's current value with cChannels = 1 and returns entry 0 unscaled; v is still
   ''' readable after pin.Free because it is an ordinary managed array.
   ''' </summary>
   Private Function GetVolumeMono(ByRef mxc As MIXERCONTROL) As Integer
      Dim d As MIXERCONTROLDETAILS
      Dim v(0) As MIXERCONTROLDETAILS_UNSIGNED
      d.item = 0
      d.dwControlID = mxc.dwControlID
      d.cbStruct = Marshal.SizeOf(d)
      d.cbDetails = Len(v(0))
      Dim pin As GCHandle = GCHandle.Alloc(v, GCHandleType.Pinned)
      d.paDetails = pin.AddrOfPinnedObject()
      d.cChannels = 1
      ' MIXER_SETCONTROLDETAILSF_VALUE and MIXER_GETCONTROLDETAILSF_VALUE are both 0, so this
      ' sends the plain value query.
      mixerGetControlDetails(hmixer, d, MIXER_SETCONTROLDETAILSF_VALUE)
      pin.Free()
      Return v(0).dwValue
   End Function
   ''' <summary>
   ''' Marks one mux item as selected by clearing all 16 boolean entries and setting entry n, then
   ''' sends them with item = cMultipleItems, so the driver reads one entry per mux item.
   ''' </summary>
   Private Sub SelectMuxInput(ByRef mxc As MIXERCONTROL, ByVal n As Integer)
      ' With On Error Resume Next, an n outside 0 to 15 makes the assignment to v(n) fail
      ' silently, and the call goes out with every entry 0.
      On Error Resume Next
      Dim d As MIXERCONTROLDETAILS
      Dim v(15) As MIXERCONTROLDETAILS_BOOLEAN
      Dim i As Integer
      d.item = mxc.cMultipleItems
      d.dwControlID = mxc.dwControlID
      d.cbStruct = Marshal.SizeOf(d)
      d.cbDetails = Len(v(0))
      Dim pin As GCHandle = GCHandle.Alloc(v, GCHandleType.Pinned)
      d.paDetails = pin.AddrOfPinnedObject()
      d.cChannels = 1

      For i = 0 To 15
         v(i).fValue = 0
      Next i
      ' -1 has every bit set, so this entry reads as nonzero while all others are 0.
      v(n).fValue = -1
      mixerSetControlDetails(hmixer, d, MIXER_SETCONTROLDETAILSF_VALUE)
      pin.Free()
   End Sub
   ''' <summary>
   ''' Opens mixer number mixerNumber and enumerates its controls, returning True only when
   ''' mixerOpen succeeds; a rejected number or a failed open leaves the function result at its
   ''' default, False.
   ''' </summary>
   Public Function MixerInit(ByRef mixerNumber As Integer) As Boolean
      Dim i As Integer
      If mixerNumber < 0 Or mixerNumber > mixerGetNumDevs() Then
         Exit Function
      Else
         ' fdwId 0 makes mixerGetID treat the first argument as a mixer device identifier and
         ' write the resolved ID into i.
         mixerGetID(mixerNumber, i, 0)
         If mixerOpen(hmixer, i, 0, 0, 0) Then
            MsgBox("Non e' stato possibile accedere al mixer.", MsgBoxStyle.Critical)
         Else
            ' Caps are read before GetAllControls because its destination loop runs to
            ' mCaps.cDestinations - 1. numControls is cleared so a second MixerInit counts afresh.
            ' The CTRL_ fields are not cleared, so any control not found again keeps its earlier
            ' value.
            mixerGetDevCaps(i, mCaps, Len(mCaps))
            numControls = 0
            GetAllControls()
            MixerInit = True
         End If
      End If

   End Function
   ''' <summary>
   ''' Closes the device and releases every handle pinned by VarPtr and VarPtr_Int; clearing the
   ''' list keeps a second MixerEnd from freeing the same handles again.
   ''' </summary>
   Public Sub MixerEnd()
      mixerClose(hmixer)
      For Each h As GCHandle In pinnedHandles
         h.Free()
      Next
      pinnedHandles.Clear()
   End Sub
   ''' <summary>
   ''' v is a 0 to 100 level; v * 65535 / 100 is Double division, converted to Integer with banker's
   ''' rounding. So v = 50 gives 32767.5, then 32768, and v = 100 gives 65535; both channels get the
   ''' same value.
   ''' </summary>
   Public Sub Mixer_SetMasterVolume(ByVal v As Integer)
      SetVolumeStereo(CTRL_Master_Volume, v * MIXERCONTROL_OnlyFlags_MASK / 100, v * MIXERCONTROL_OnlyFlags_MASK / 100)
   End Sub
   ''' <summary>
   ''' v goes to the driver unchanged, so callers pass the boolean state themselves.
   ''' </summary>
   Public Sub Mixer_SetMasterMute(ByVal v As Integer)
      SetMute(CTRL_Master_Mute, v)
   End Sub

   ''' <summary>
   ''' Same scaling as Mixer_SetMasterVolume, applied to the control AssignControl stored for the
   ''' wave line.
   ''' </summary>
   Public Sub Mixer_SetWaveOutVolume(ByVal v As Integer)
      SetVolumeStereo(CTRL_Wave_Volume, (v * MIXERCONTROL_OnlyFlags_MASK / 100), (v * MIXERCONTROL_OnlyFlags_MASK / 100))
   End Sub

   ''' <summary>
   ''' Writes v unchanged to the wave mute control found during enumeration.
   ''' </summary>
   Public Sub Mixer_SetWaveoutMute(ByVal v As Integer)
      SetMute(CTRL_Wave_Mute, v)

   End Sub
   ''' <summary>
   ''' Same 0 to 100 scaling, applied to the playback line-in volume control.
   ''' </summary>
   Public Sub Mixer_SetLineInVolume(ByVal v As Integer)
      SetVolumeStereo(CTRL_LineIn_Volume, v * MIXERCONTROL_OnlyFlags_MASK / 100, v * MIXERCONTROL_OnlyFlags_MASK / 100)

   End Sub
   ''' <summary>
   ''' Writes v unchanged to the playback line-in mute control.
   ''' </summary>
   Public Sub Mixer_SetLineInMute(ByVal v As Integer)
      SetMute(CTRL_LineIn_Mute, v)
   End Sub
   ''' <summary>
   ''' Returns the magnitude of the first value read from the peak meter, on the driver's raw scale
   ''' rather than 0 to 100.
   ''' </summary>
   Public Function Mixer_GetMeterValue() As Integer
      Return (Math.Abs(GetVolumeMono(CTRL_Meter)))
   End Function

   ''' <summary>
   ''' Converts the first channel back to 0 to 100: a raw 32768 gives 32768 * 100 / 65535 ≈ 50.0008,
   ''' which CInt rounds to 50.
   ''' </summary>
   Public Function Mixer_GetMasterVolume() As Integer
      Return CInt(GetVolumeMono(CTRL_Master_Volume) * 100 / 65535)
   End Function
   ''' <summary>
   ''' Selects mux item index 2 of CTRL_RecMux; the index is a position in the driver's item list,
   ''' not a line ID.
   ''' </summary>
   Public Sub SelectMuxInput_LineIn()
      SelectMuxInput(CTRL_RecMux, 2)
   End Sub
   ''' <summary>
   ''' nInput goes straight to SelectMuxInput, so a value outside 0 to 15 sends every entry as 0.
   ''' </summary>
   Public Sub SelectMuxInput_ByNumber(ByVal nInput As Integer)
      SelectMuxInput(CTRL_RecMux, nInput)

   End Sub

   ''' <summary>
   ''' Uses the same 0 to 100 scaling as the playback routines, on the record-side line-in volume
   ''' found by AssignControl.
   ''' </summary>
   Public Sub Mixer_SetRECLineInVolume(ByVal v As Integer)
      SetVolumeStereo(CTRL_REC_LineIn_Volume, v * MIXERCONTROL_OnlyFlags_MASK / 100, v * MIXERCONTROL_OnlyFlags_MASK / 100)

   End Sub

End Module
