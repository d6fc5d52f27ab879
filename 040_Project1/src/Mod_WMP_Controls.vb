''------------------------------------------------------------------------------
'' Module: Mod_WMP_Controls
'' ----------------------
'' - Comments: The most usefull Windows Media Player Commands
''              Some of them won't work in Win10
''------------------------------------------------------------------------------

Option Explicit On


Module Mod_WMP_Controls
        ''' <summary>
        ''' Searches only top-level windows and returns 0 when no window matches. The handle comes
        ''' back as Integer, while SendMessage takes an IntPtr.
        ''' </summary>
        Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
        ''' <summary>
        ''' SendMessage is synchronous: it waits until the target window has processed the message
        ''' and returns that window's result, which every caller here discards.
        ''' </summary>
        Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal Hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

        ''' <summary>
        ''' The result only reports whether the window was visible before the call, so nothing here
        ''' checks it.
        ''' </summary>
        Private Declare Function ShowWindow Lib "user32" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
        Private Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As Integer) As Integer

        Private Const SW_SHOWNORMAL As Short = 1
        '
        Private Const GW_HWNDNEXT As Short = 2
        Private Const GWL_STYLE As Short = (-16)
        Private Const GWL_HWNDPARENT As Short = (-8)
        ''...Window Styles'...
        Private Const WS_OVERLAPPED As Integer = &H0
        Private Const WS_BORDER As Integer = &H800000
        Private Const WS_DLGFRAME As Integer = &H400000
        Private Const WS_CAPTION As Boolean = True
        Private Const WS_SYSMENU As Integer = &H80000
        Private Const WS_THICKFRAME As Integer = &H40000
        Private Const WS_MINIMIZEBOX As Integer = &H20000
        Private Const WS_MAXIMIZEBOX As Integer = &H10000
        Private Const WS_OVERLAPPEDWINDOW As Boolean = True
        Private Const SW_HIDE As Integer = 0
        Private Const SW_SHOW As Integer = 5
        ''' <summary>
        ''' For WM_APPCOMMAND, the command code travels in the high word of lParam; MsgWMP builds
        ''' that value.
        ''' </summary>
        Private Const WM_APPCOMMAND As Integer = &H319
        ''' <summary>
        ''' For WM_COMMAND, the command identifier goes in wParam and lParam stays 0, which is how
        ''' every WMP9_ constant below is sent.
        ''' </summary>
        Private Const WM_COMMAND As Long = &H111
        '
        ''MEDIA KEY VALUES
        Public Const MEDIA_STOP As Short = 13
        ''' <summary>
        ''' These codes are meant for MsgWMP, which shifts them into lParam.
        ''' </summary>
        Public Const MEDIA_NEXTTRACK As Short = 11
        Public Const MEDIA_PREVIOUSTRACK As Short = 12
        Public Const MEDIA_PLAY_PAUSE As Short = 14
        ''' <summary>
        ''' MEDIA_CLOSE is used differently from the codes above: WMP_Close passes it as the message
        ''' number itself.
        ''' </summary>
        Public Const MEDIA_CLOSE As Integer = 16
        '
        '' These constants are taken from the excellent:
        '' http://www.codeproject.com/audiovideo/SendMsgToWMP.asp
        ''
        Private Const WMP9_OPEN_PROPS_1 As Long = 18721
        ''' <summary>
        ''' Each WMP9_ value is a command identifier, sent as the wParam of a WM_COMMAND message to
        ''' the player window.
        ''' </summary>
        Private Const WMP9_OPEN_PROPS_2 As Long = 18779
        Private Const WMP9_FULL_MODE As Long = 18780
        Private Const WMP9_SKIN_MODE As Long = 18781
        Private Const WMP9_TOGGLE_FULLSCREEN As Long = 18782
        Private Const WMP9_TOGGLE_ADVANCED As Long = 18789
        Private Const WMP9_OPEN_STATISTICS As Long = 18794
        Private Const WMP9_PLAY As Long = 18808
        Private Const WMP9_STOP As Long = 18809
        Private Const WMP9_PREV As Long = 18810
        Private Const WMP9_NEXT As Long = 18811
        Private Const WMP9_FAST_REWIND As Long = 18812
        Private Const WMP9_FAST_FORWARD As Long = 18813
        Private Const WMP9_VOLUME_UP As Long = 18815
        Private Const WMP9_VOLUME_DOWN As Long = 18816
        Private Const WMP9_VOLUME_MUTE As Long = 18817
        Private Const WMP9_OPEN_WEB_PRIVACY As Long = 18824
        Private Const WMP9_OPEN_OPTIONS As Long = 18825
        Private Const WMP9_OPEN_HELP As Long = 18826
        Private Const WMP9_CHECK_UPDATES As Long = 18827
        Private Const WMP9_PLAY_FAST As Long = 18834
        Private Const WMP9_PLAY_NORMAL As Long = 18835
        Private Const WMP9_PLAY_SLOW As Long = 18836
        Private Const WMP9_SHUFFLE As Long = 18842
        Private Const WMP9_REPEAT As Long = 18843
        Private Const WMP9_DOWNLOAD_VISUALIZATIONS As Long = 18846
        Private Const WMP9_OPEN_VISUALIZATION As Long = 18910
        Private Const WMP9_UNKNOWN_1 As Long = 18911

        ''' <summary>
        ''' Matches by window class alone, because a Nothing title accepts any caption. Every public
        ''' method calls this afresh, so the handle is never cached and a restarted player is found
        ''' again. The result is 0 when the player is not running.
        ''' </summary>
        Private Function GetHwmp() As Integer

            Dim wmpClass As String
            wmpClass = "WMPlayerApp"

            GetHwmp = FindWindow(wmpClass, Nothing)

        End Function

        ''' <summary>
        ''' Multiplying by 65536 moves the code into the high word of lParam, leaving wParam at 0.
        ''' For example, MEDIA_PLAY_PAUSE (14) becomes 14 * 65536 = 917504 (&amp;HE0000).
        ''' </summary>
        Private Sub MsgWMP(ByRef Msg As Integer)
            SendMessage(GetHwmp, WM_APPCOMMAND, 0, Msg * 65536)
        End Sub

        '' Open Properties WMP9
        Public Sub WMP_OpenProps2()
            ' Each public Sub below makes one independent call with no shared state, so the calls
            ' may be made in any order.
            SendMessage(GetHwmp, WM_COMMAND, WMP9_OPEN_PROPS_2, 0)
        End Sub

        ''open Enhance view
        Public Sub WMP_ToggleAdvanced()
            SendMessage(GetHwmp, WM_COMMAND, WMP9_TOGGLE_ADVANCED, 0)
        End Sub

        Public Sub WMP_ToggleFullScreen()
            SendMessage(GetHwmp, WM_COMMAND, WMP9_TOGGLE_FULLSCREEN, 0)
        End Sub

        '' Toggle Pause for WMP9
        Public Sub WMP_PlayPause()
            SendMessage(GetHwmp, WM_COMMAND, WMP9_PLAY, 0)
        End Sub

        '' Stop for WMP9
        Public Sub WMP_Stop()
            SendMessage(GetHwmp, WM_COMMAND, WMP9_STOP, 0)
        End Sub

        '' Prev for WMP9
        Public Sub WMP_PreviousTrack()
            SendMessage(GetHwmp, WM_COMMAND, WMP9_PREV, 0)
        End Sub

        '' Next for WMP9
        Public Sub WMP_NextTrack()
            SendMessage(GetHwmp, WM_COMMAND, WMP9_NEXT, 0)
        End Sub

        ''' <summary>
        ''' WMP_PlayFast, WMP_PlayNormal and WMP_PlaySlow differ only in the command identifier they
        ''' send.
        ''' </summary>
        Public Sub WMP_PlayFast()
            SendMessage(GetHwmp, WM_COMMAND, WMP9_PLAY_FAST, 0)
        End Sub

        Public Sub WMP_PlayNormal()
            SendMessage(GetHwmp, WM_COMMAND, WMP9_PLAY_NORMAL, 0)
        End Sub

        Public Sub WMP_PlaySlow()
            SendMessage(GetHwmp, WM_COMMAND, WMP9_PLAY_SLOW, 0)
        End Sub

        Public Sub WMP_FastRewind()
            SendMessage(GetHwmp, WM_COMMAND, WMP9_FAST_REWIND, 0)
        End Sub

        Public Sub WMP_FastForward()
            SendMessage(GetHwmp, WM_COMMAND, WMP9_FAST_FORWARD, 0)
        End Sub
        Public Sub WMP_Show()
            ' GetHwmp yields 0 when the player is absent, and that 0 is passed to ShowWindow
            ' unchecked.
            ShowWindow(GetHwmp, SW_SHOW)
        End Sub
        Public Sub WMP_Hide()
            ShowWindow(GetHwmp, SW_HIDE)
        End Sub
        Public Sub WMP_Close()
            ' Sends MEDIA_CLOSE with both parameters 0, bypassing both WM_COMMAND and MsgWMP.
            SendMessage(GetHwmp, MEDIA_CLOSE, 0, 0)
        End Sub

    Public Sub WMP_Unknown1()
        ' Sends the identifier in the same WM_COMMAND pattern as the other WMP9_ methods.
        SendMessage(GetHwmp, WM_COMMAND, WMP9_UNKNOWN_1, 0)
    End Sub

End Module
