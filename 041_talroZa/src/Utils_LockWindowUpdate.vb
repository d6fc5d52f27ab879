''' <summary>
''' Turns window redrawing off and on through user32 LockWindowUpdate, and HTML_Body uses it around
''' its rewrite of the control. The one-argument form locks the desktop window and the two-argument
''' form locks a given handle. Both unlock by passing 0, and the returned value is stored but not
''' checked.
''' </summary>
Module Utils_LockWindowUpdate
    ' Name      : Lockupdate
    ' Purpose   : lock or unlock updating for a window 
    '             to prevent flickering

    Private Declare Function LockWindowUpdate Lib "user32" (ByVal hWndLock As Integer) As Integer

    Private Declare Function GetDesktopWindow Lib "user32" () As Integer

    Public Sub LockUpdate(ByVal LockIt As Boolean)
        Dim lngRet As Long

        If LockIt Then
            lngRet = LockWindowUpdate(GetDesktopWindow())
        Else
            lngRet = LockWindowUpdate(0)
        End If

    End Sub

    Public Sub LockUpdate(ByVal LockIt As Boolean, ByVal hWnd As Integer)
        Dim lngRet As Long

        If LockIt Then
            lngRet = LockWindowUpdate(hWnd)
        Else
            lngRet = LockWindowUpdate(0)
        End If

    End Sub

End Module
