' Shared helpers: keeping a form on the desktop, formatting decimal coordinates as degrees and
' minutes, splitting text on whitespace, and measuring distance through geo_inverse in GEO32.dll.
' LimitFormPosition runs GetMaxScreenBounds before EnsureFormCompletelyVisible, because the second
' reads the fields sw and sh that the first fills. Those fields keep their values between calls
' and can only grow.
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support

Module Funzioni

    Private sw As Integer = Nothing
    Private sh As Integer = Nothing

    Private Declare Sub geo_inverse Lib "GEO32.dll" (ByVal spheroid As Integer, ByVal glat1 As Double, ByVal glon1 As Double, ByVal glat2 As Double, ByVal glon2 As Double, ByRef fazimuth As Double, ByRef bazimuth As Double, ByRef Distance As Double)


    Sub LimitFormPosition(ByVal f As Form)
        GetMaxScreenBounds()
        EnsureFormCompletelyVisible(f)
    End Sub

    Private Sub GetMaxScreenBounds()
        Dim aScreens As Screen() = Screen.AllScreens
        For i As Integer = 0 To aScreens.GetUpperBound(0)
            ' sw and sh become the largest right and bottom edge found across all screens.
            sw = Math.Max(sw, aScreens(i).Bounds.Left + aScreens(i).Bounds.Width)
            sh = Math.Max(sh, aScreens(i).Bounds.Top + aScreens(i).Bounds.Height)
        Next
    End Sub

    ''' <summary>
    ''' Shrinks the form to that extent, enforces a minimum of 120 by 80, then moves it back inside.
    ''' With sw = 1920, a 500-wide form at Left 1700 moves to 1420, and negative positions become 0.
    ''' </summary>
    Private Sub EnsureFormCompletelyVisible(ByVal frm As Form)
        With frm
            .Width = Math.Min(.Width, sw)
            .Height = Math.Min(.Height, sh)
            .Width = Math.Max(.Width, 120)
            .Height = Math.Max(.Height, 80)
            .Left = Math.Min(.Left, sw - .Width)
            .Top = Math.Min(.Top, sh - .Height)
            .Left = Math.Max(.Left, 0)
            .Top = Math.Max(.Top, 0)
        End With
    End Sub

    Function GetFormRectangle(ByVal frm As Form) As Rectangle
        ' Minimized or maximized forms report RestoreBounds, so the normal-state rectangle is
        ' returned in every state.
        If frm.WindowState = FormWindowState.Normal Then
            Return frm.Bounds
        Else
            Return frm.RestoreBounds
        End If
    End Function

    Sub InitPictureboxImage(ByVal pbox As PictureBox)
        With pbox
            .Image = New Bitmap(.Width, .Height)
        End With
    End Sub


    Function XToLat(ByVal X As Double) As String
        Dim rest As Double, n_as As Integer, n_aInt As Integer
        Dim suffix As String

        ' Zero counts as north. Minutes are rounded to the nearest whole number: 45.508 gives
        ' "45n30", while 45.995 rounds to 60 minutes and carries over to "46n00".
        If Math.Sign(X) >= 0 Then suffix = "n" Else suffix = "s"
        X = Math.Abs(X)
        n_aInt = CInt(Int(X))
        rest = (X - n_aInt) * 60
        n_as = CInt(Int(rest + 0.5))
        If n_as >= 60 Then n_aInt = n_aInt + 1 : n_as = 0
        XToLat = VB6.Format(n_aInt, "0") & suffix & VB6.Format(n_as, "00")
    End Function

    Function XToLon(ByVal X As Double) As String
        Dim rest As Double, n_as As Integer, n_aInt As Integer
        Dim suffix As String

        If Math.Sign(X) >= 0 Then suffix = "e" Else suffix = "w"
        X = Math.Abs(X)
        n_aInt = CInt(Int(X))
        rest = (X - n_aInt) * 60
        n_as = CInt(Int(rest + 0.5))
        If n_as >= 60 Then n_aInt = n_aInt + 1 : n_as = 0
        XToLon = VB6.Format(n_aInt, "0") & suffix & VB6.Format(n_as, "00")
    End Function


    Sub SpaziFinoA(ByRef s As String, ByRef n As Integer)
        ' s is changed in place; strings of length n or longer are left unchanged.
        If Len(s) < n Then s = s & StrDup(n - Len(s), " ")
    End Sub

    Function ConditionalTab(ByRef s As String) As String
        If Len(s) > 7 Then
            ConditionalTab = ""
        Else
            ConditionalTab = vbTab
        End If
    End Function

    Function ExtractWord(ByRef s As String) As String
        Dim n As Integer, s2 As String

        ' Tabs count as spaces. "Roma\t 12 3" returns "Roma" and leaves "12 3" in s; an empty s
        ' returns "" and stays empty.
        s = Replace(s, vbTab, " ")
        s = Trim(s)
        n = InStr(s, " ")
        If n > 0 Then
            s2 = Left(s, n - 1)
            s = LTrim(Mid(s, n + 1))
        Else
            s2 = s
            s = ""
        End If
        ExtractWord = Trim(s2)
    End Function

    Function ExtractNChars(ByRef s As String, ByRef n As Integer) As String
        ExtractNChars = Left(s, n)
        ' If n exceeds the length, the whole string is returned and s becomes empty.
        s = Mid(s, n + 1)
    End Function

    

    Const r2d As Double = 57.2957795131

    Private Function DegreeToRadians(ByRef x As Double) As Double
        Dim reti As Double

        reti = x / r2d
        ' A single 2π step brings the result into [-π, π); 270 degrees gives about 4.712, which is
        ' returned as about -1.571.
        If reti >= Math.PI Then
            reti = reti - 2 * Math.PI : GoTo reti
        End If
        If reti < -Math.PI Then
            reti = reti + 2 * Math.PI : GoTo reti
        End If
reti:
        DegreeToRadians = reti
    End Function

    Friend Function GetDistanceInMeters(ByVal StartX As Double, ByVal StartY As Double, ByVal EndX As Double, ByVal EndY As Double) As Double
        Dim az As Double, bz As Double, sx As Double, sy As Double, ex As Double, ey As Double
        Dim d As Double

        sx = DegreeToRadians(StartX)
        sy = DegreeToRadians(StartY)
        ex = DegreeToRadians(EndX)
        ey = DegreeToRadians(EndY)

        ' When all four coordinates are zero the DLL is skipped and the distance is 0; otherwise
        ' the azimuths it returns are discarded.
        If sx = 0 And ex = 0 And sy = 0 And ey = 0 Then
            d = 0
        Else
            geo_inverse(3, sx, sy, ex, ey, az, bz, d)
        End If

        GetDistanceInMeters = d
    End Function


End Module
