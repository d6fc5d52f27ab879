Public Class rtbEx
    Inherits RichTextBox
    'Restricts the Match scroll to just 1 richtextbox.

    Const WM_VSCROLL As Integer = &H115
    Const WM_HSCROLL As Integer = &H114
    Const WM_MOUSEWHEEL As Integer = &H20A
    Const WM_USER As Integer = &H400
    Const EM_SETSCROLLPOS As Integer = WM_USER + 222

    Dim scrollHandler As scrollHandler

    Const EM_SCROLL As Integer = &HB5
    Const SB_LINEDOWN As Integer = 1
    Const SB_LINEUP As Integer = 0

    <System.Runtime.InteropServices.DllImport("user32.dll", _
        EntryPoint:="SendMessage", _
        CharSet:=System.Runtime.InteropServices.CharSet.Auto, _
        SetLastError:=True)> _
    Private Shared Function SendScrollPosMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByRef lParam As Point) As Integer
    End Function

    ''' <summary>
    ''' EM_SETSCROLLPOS answered by the box itself: it moves its own scroll bars. The VScroll and
    ''' HScroll this raises are not relayed, so updates do not bounce back.
    ''' </summary>
    Private Shared Function SendScrollPosMessage(ByVal box As RichTextBox, ByVal Msg As Integer, ByVal wParam As IntPtr, ByRef lParam As Point) As Integer
        Relaying = True
        SetBar(box, 0, lParam.X)
        SetBar(box, 1, lParam.Y)
        Relaying = False
        Return 1
    End Function

    Private Shared Relaying As Boolean

    Private Shared Sub SetBar(ByVal box As RichTextBox, ByVal n As Integer, ByVal value As Integer)
        Dim bar As ScrollBar = scrollHandler.ScrollBarOf(box, n)
        bar.Value = Math.Max(bar.Minimum, Math.Min(bar.Maximum - bar.LargeChange + 1, value))
    End Sub

    ''' <summary>
    ''' Mono's own scroll bars raise VScroll and HScroll, and no WM_VSCROLL or WM_HSCROLL.
    ''' </summary>
    Private Sub rtbEx_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VScroll, Me.HScroll
        If scrollMatchedControl IsNot Nothing AndAlso Not Relaying Then
            SendScrollPosMessage(scrollMatchedControl, EM_SETSCROLLPOS, New IntPtr(0), scrollHandler.getScrollValues(Me.Handle))
        End If
    End Sub

    Public Sub New()
        MyBase.New()
        scrollHandler = New scrollHandler
    End Sub

    Private _scrollMatchedControl As RichTextBox
    Property scrollMatchedControl() As RichTextBox
        Get
            Return _scrollMatchedControl
        End Get
        Set(ByVal value As RichTextBox)
            _scrollMatchedControl = value
        End Set
    End Property

    Protected Overrides Sub wndproc(ByRef m As System.Windows.Forms.Message)
        ' Each wheel notch becomes one EM_SCROLL line step, whatever its delta, so it is also
        ' relayed below.
        If m.Msg = WM_MOUSEWHEEL Then
            'Convert the WM_MOUSEWHEEL to a WM_VSCROLL
            m.Msg = EM_SCROLL
            m.LParam = IntPtr.Zero
            ' The high word is the wheel delta, e.g. 120 gives 7864320 / 65536 = 120, positive,
            ' meaning up.
            If m.WParam.ToInt32 / 65536 > 0 Then
                'Scrolling UP
                m.WParam = CType(SB_LINEUP, IntPtr)
            Else
                m.WParam = CType(SB_LINEDOWN, IntPtr)
            End If
        End If

        ' Base handling runs first so the position copied below is the one after this scroll.
        MyBase.wndProc(m)
        ' Mono's RichTextBox has no EM_SCROLL: the box moves its own scroll bar by a line.
        If m.Msg = EM_SCROLL Then SetBar(Me, 1, scrollHandler.ScrollBarOf(Me, 1).Value + IIf(m.WParam.ToInt32 = SB_LINEUP, -1, 1) * Font.Height)

        If m.Msg = WM_VSCROLL OrElse m.Msg = WM_HSCROLL OrElse m.Msg = EM_SCROLL Then

            If scrollMatchedControl IsNot Nothing Then
                SendScrollPosMessage( _
                    scrollMatchedControl, _
                    EM_SETSCROLLPOS, _
                     New IntPtr(0), _
                     scrollHandler.getScrollValues(Me.Handle))
            End If

        End If
    End Sub
End Class
