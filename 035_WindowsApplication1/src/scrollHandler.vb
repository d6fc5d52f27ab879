Imports System.Runtime.InteropServices
Imports System.Reflection

Public Class scrollHandler
    Public Declare Function GetScrollInfo Lib "user32" (ByVal hWnd As IntPtr, ByVal n As Integer, ByRef lpScrollInfo As SCROLLINFO) As Integer

    Private Const SB_ENDSCROLL As Integer = 8
    Private Const SBS_HORZ As Integer = 0
    Private Const SBS_VERT As Integer = 1
    Private Const SIF_RANGE As Integer = 1
    Private Const SIF_PAGE As Integer = 2
    Private Const SIF_POS As Integer = 4
    Private Const SIF_TRACKPOS As Integer = &H10
    Private Const SIF_ALL As Integer = SIF_RANGE Or SIF_PAGE Or SIF_POS Or SIF_TRACKPOS

    ''' <summary>
    ''' Returns the horizontal position as X and the vertical as Y.
    ''' </summary>
    ''' <summary>
    ''' GetScrollInfo answered by the box's own scroll bars (Mono draws them itself, so no window
    ''' procedure behind user32 knows them).
    ''' </summary>
    Public Shared Function GetScrollInfo(ByVal box As Control, ByVal n As Integer, ByRef lpScrollInfo As SCROLLINFO) As Integer
        Dim bar As ScrollBar = ScrollBarOf(box, n)
        With lpScrollInfo
            .nMin = bar.Minimum
            .nMax = bar.Maximum
            .nPage = bar.LargeChange
            .nPos = bar.Value
            .nTrackPos = bar.Value
        End With
        Return 1
    End Function

    ''' <summary>
    ''' The horizontal (SBS_HORZ) or vertical (SBS_VERT) scroll bar of a Mono text box.
    ''' </summary>
    Public Shared Function ScrollBarOf(ByVal box As Control, ByVal n As Integer) As ScrollBar
        Return CType(GetType(TextBoxBase).GetField(IIf(n = SBS_VERT, "vscroll", "hscroll"), BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box), ScrollBar)
    End Function

    Public Function getScrollValues(ByVal hWnd As IntPtr) As Point
        Dim scr As New SCROLLINFO
        Dim x As Integer
        Dim y As Integer
        Dim coord As Point

        With scr
            .fMask = SIF_ALL
            ' Windows reads cbSize to learn the structure size, so set it before each call.
            .cbSize = Marshal.SizeOf(scr)
        End With

        'Horizontal
        GetScrollInfo(Control.FromHandle(hWnd), SBS_HORZ, scr)
        x = scr.nPos

        ' A fresh structure keeps horizontal results out of the vertical read.
        scr = New SCROLLINFO
        With scr
            .fMask = SIF_ALL
            .cbSize = Marshal.SizeOf(scr)
        End With

        'Vertical
        GetScrollInfo(Control.FromHandle(hWnd), SBS_VERT, scr)
        y = scr.nPos

        coord = New Point(x, y)

        Return coord

    End Function



    ''' <summary>
    ''' Field order and types must match the native SCROLLINFO layout.
    ''' </summary>
    Public Structure SCROLLINFO
        Public cbSize As Integer
        Public fMask As Integer
        Public nMin As Integer
        Public nMax As Integer
        Public nPage As Integer
        Public nPos As Integer
        Public nTrackPos As Integer
    End Structure
End Class
