' Wraps the Win32 LockWindowUpdate call to suspend and resume window drawing, either for the whole
' desktop or for a given handle.
Imports System
Imports Microsoft.VisualBasic
Imports System.Security.Permissions

Friend Module modLockWindowUpdate

    Private Declare Function LockWindowUpdate Lib "user32" Alias "LockWindowUpdate" (ByVal hWndLock As Integer) As Integer
    Private Declare Function GetDesktopWindow Lib "user32" Alias "GetDesktopWindow" () As Integer

    Public Sub LockUpdate(ByVal LockIt As Boolean)
        Dim result As Long

        If LockIt = True Then
            result = LockWindowUpdate(GetDesktopWindow())
        Else
            ' Passing zero releases whichever window is locked, because the API allows one locked
            ' window at a time.
            result = LockWindowUpdate(0)
        End If
    End Sub

    Public Sub LockUpdate(ByVal LockIt As Boolean, ByVal hWnd As Integer)

        Dim result As Long
        If LockIt = True Then
            result = LockWindowUpdate(hWnd)
        Else
            result = LockWindowUpdate(0)
        End If

    End Sub

End Module
