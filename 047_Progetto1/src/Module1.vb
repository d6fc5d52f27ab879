' Runs a periodic winmm multimedia timer that beeps on each tick. Timer_Start wraps Timer_Elapsed
' in a delegate and registers it with timeSetEvent, keeping the returned handle in hMMTimer;
' Timer_Stop kills it. A zero handle means no timer is running, so extra starts are ignored.
Imports System.Runtime.InteropServices

Module Module1

    Public Delegate Sub Timer_Elapsed_Delegate(ByVal uID As Integer, _
        ByVal uMsg As Integer, ByVal dwUser As Integer, _
        ByVal dw1 As Integer, ByVal dw2 As Integer)

    Private Const TIME_PERIODIC = 1
    Private Const TIME_CALLBACK_FUNCTION = &H0

    Private hMMTimer As Long

    ''' <summary>
    ''' Held in a module field so the garbage collector keeps the delegate alive while unmanaged
    ''' code still calls it.
    ''' </summary>
    Private TimerDelegate As Timer_Elapsed_Delegate

    ' API 
    Private Declare Function timeKillEvent Lib "winmm.dll" (ByVal uID As Integer) As Integer
    Private Declare Function timeSetEvent Lib "winmm.dll" (ByVal uDelay As Integer, ByVal uResolution As Integer, ByVal lpFunction As Timer_Elapsed_Delegate, ByVal dwUser As Integer, ByVal uFlags As Integer) As Integer

    Public Sub Timer_Start(ByVal millisec As Integer)

        If hMMTimer = 0 Then
            TimerDelegate = New Timer_Elapsed_Delegate(AddressOf Timer_Elapsed)
            ' Resolution 0 asks for the finest accuracy, and TIME_PERIODIC repeats the callback
            ' every millisec until it is killed.
            hMMTimer = timeSetEvent(millisec, 0, TimerDelegate, 0, TIME_PERIODIC)
        End If
    End Sub

    Public Sub Timer_Stop()

        If hMMTimer <> 0 Then
            timeKillEvent(hMMTimer)
            ' Clearing the handle lets a later Timer_Start create a new timer.
            hMMTimer = 0
        End If
    End Sub

    Private Sub Timer_Elapsed(ByVal uID As Integer, ByVal uMsg As Integer, ByVal dwUser As Integer, ByVal dw1 As Integer, ByVal dw2 As Integer)

        ' Called on the timer's own thread, not the caller's.
        Beep()
    End Sub
End Module
