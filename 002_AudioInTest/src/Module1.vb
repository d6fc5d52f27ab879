' Declares the native entry points of an audio capture library and a bitmap drawing library, plus
' the byte buffer the audio library fills. Form1 starts capture once, then loops: it pins OutTab,
' passes its address to GetAudioData, and draws from the bytes into an off-screen bitmap. It then
' copies the bitmap to the picture box with BMP_Show. On close, audio stops before BMP_End frees
' the bitmap.
Option Explicit On
Option Strict On

Friend Module AudioIn

    ''' <summary>
    ''' Indices 0 to 1100 give 1101 bytes. Form1 reads 0 to 511 as the waveform, 512 to 768 as FFT
    ''' data, and 1024 to 1030 as single readings. GetAudioData gets only an address and no length,
    ''' so the array must stay at least as large as what it writes.
    ''' </summary>
    Public OutTab(1100) As Byte    ' 0 - 255 values

    ''' <summary>
    ''' Must run before any GetAudioData call; Form1 passes 0 once.
    ''' </summary>
    Public Declare Sub StartAudioIn Lib "Audio.dll" (ByVal InputMode As Integer)
    ''' <summary>
    ''' TabPtr is the address of OutTab, so the caller keeps OutTab pinned for the whole call.
    ''' </summary>
    Public Declare Sub GetAudioData Lib "Audio.dll" (ByVal TabPtr As IntPtr)
    ''' <summary>
    ''' Called from FormClosed, ahead of BMP_End.
    ''' </summary>
    Public Declare Sub StopAudioIn Lib "Audio.dll" ()

End Module

Friend Module DrawUtil

    Declare Sub BMP_SetPixel Lib "DrawUtil.DLL" (ByVal x As Integer, ByVal y As Integer, ByVal Color As Integer)
    Declare Sub BMP_Line Lib "DrawUtil.DLL" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal Color As Integer)
    Declare Sub BMP_Rectangle Lib "DrawUtil.DLL" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal Color As Integer)
    Declare Sub BMP_RectangleFilled Lib "DrawUtil.DLL" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal Color As Integer)
    Declare Sub BMP_Circle Lib "DrawUtil.DLL" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal r As Integer, ByVal Color As Integer)
    Declare Sub BMP_CircleFilled Lib "DrawUtil.DLL" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal r As Integer, ByVal Color As Integer)
    Declare Sub BMP_Fill Lib "DrawUtil.DLL" (ByVal Color As Integer)
    Declare Sub BMP_Scroll Lib "DrawUtil.DLL" (ByVal dx As Integer, ByVal dy As Integer, ByVal bkColor As Integer)
    Declare Sub BMP_TextOut Lib "DrawUtil.DLL" (ByVal x As Integer, ByVal y As Integer, ByVal fontH As Integer, ByVal fontCol As Integer, ByVal fontName As String, ByVal text As String)
    Declare Sub BMP_TextOutEx Lib "DrawUtil.DLL" (ByVal x As Integer, ByVal y As Integer, ByVal fontW As Integer, ByVal fontH As Integer, ByVal fontWeight As Integer, ByVal flagItalic As Integer, ByVal fontCol As Integer, ByVal bkCol As Integer, ByVal fontName As String, ByVal text As String)
    Declare Sub BMP_Show Lib "DrawUtil.DLL" (ByVal hdcOut As Integer)
    ''' <summary>
    ''' Form1 calls this on every Resize with the picture box client size and 24 bits, so the buffer
    ''' tracks the control; drawing calls need it first.
    ''' </summary>
    Declare Sub BMP_Init Lib "DrawUtil.DLL" (ByVal Width As Integer, ByVal Height As Integer, ByVal BitsPixel As Integer)
    Declare Sub BMP_End Lib "DrawUtil.DLL" ()

    Declare Sub BMP_SetGreyPalette Lib "DrawUtil.DLL" ()
    Declare Sub BMP_SetColorPalette Lib "DrawUtil.DLL" ()
    Declare Sub BMP_SetPaletteEntry Lib "DrawUtil.DLL" (ByVal Index As Integer, ByVal Color As Integer)
    Declare Function BMP_GetPaletteEntry Lib "DrawUtil.DLL" (ByVal Index As Integer) As Integer
    Declare Function BMP_GetNearestPaletteIndex Lib "DrawUtil.DLL" (ByVal Color As Integer) As Integer

    Declare Function RndLong Lib "DrawUtil.DLL" () As Integer
    Declare Function Rnd24bit Lib "DrawUtil.DLL" () As Integer
    ''' <summary>
    ''' Test_2 multiplies this by the width, height and 255 to pick pixel positions and color
    ''' channels.
    ''' </summary>
    Declare Function RndSingle Lib "DrawUtil.DLL" () As Single
    Declare Function RndSingleSigned Lib "DrawUtil.DLL" () As Single

    Declare Sub BMP_ThickLine Lib "DrawUtil.DLL" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal Width As Integer, ByVal Color As Integer)

End Module
