' A ComboBox that lets the base control paint first, then on each paint message draws over it with
' its own flat look: a fill in the window color, a drop button rectangle and a small arrow shape.
' The brushes are fields shared between painting and the ButtonColor property. Setting ButtonColor
' swaps the button brush and invalidates the control, so the next paint message shows the new
' color.
Option Strict On

Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Public Class FlatCombo
    Inherits ComboBox
    Private BorderBrush As Brush = New SolidBrush(SystemColors.Window)
    Private ArrowBrush As Brush = New SolidBrush(SystemColors.ControlText)
    Private DropButtonBrush As Brush = New SolidBrush(SystemColors.Control)

    'could ellaborate to allow using of enum values for colors, property for coloring as well as a backcolor brush for buttonfill.
    Private _ButtonColor As Color = SystemColors.Control
    Public Property ButtonColor() As Color
        Get
            Return _ButtonColor
        End Get
        Set(value As Color)
            _ButtonColor = value
            ' The old brush is disposed before the new one replaces it, and Invalidate forces a
            ' repaint so the change is drawn.
            DropButtonBrush.Dispose()
            DropButtonBrush = New SolidBrush(ButtonColor)
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' The base painting runs first so that the custom drawing ends up on top of it.
        MyBase.WndProc(m)

        Select Case m.Msg
            ' &HF is WM_PAINT.
            Case &HF
                Dim g As Graphics = Me.CreateGraphics()
                Dim p As New Pen(Color.White, 2)
                g.FillRectangle(BorderBrush, Me.ClientRectangle)
                ' For example, a control 100 wide and 21 high gets a button at x 85, y 3, 12 wide
                ' and 15 tall.
                Dim r As New Rectangle(Me.Width - 15, 3, 12, Me.Height - 6)
                g.FillRectangle(DropButtonBrush, r)

                'draws arrow
                Dim Arrow As New GraphicsPath()

                ' With the same 100 by 21 size, the arrow points are (87, 8), (94, 8) and (91,
                ' 11.5). The "/" operator keeps the half pixel.
                Dim P1 As New PointF(CType(Me.Width - 13, Single), CType(((Me.Height - 5) / 2), Single))


                Dim P2 As New PointF(CType(Me.Width - 6, Single), CType(((Me.Height - 5) / 2), Single))

                Dim P3 As New PointF(CType(Me.Width - 9, Single), CType(((Me.Height + 2) / 2), Single))
                Arrow.AddLine(P1, P2)
                Arrow.AddLine(P2, P3)
                g.SmoothingMode = SmoothingMode.HighQuality

                ' The arrow brush is rebuilt on every paint, so the arrow color follows
                ' DroppedDown.
                ArrowBrush.Dispose()
                If Me.DroppedDown = True Then
                    ArrowBrush = New SolidBrush(SystemColors.HighlightText)
                Else
                    ArrowBrush = New SolidBrush(SystemColors.ControlText)
                End If

                g.FillPath(ArrowBrush, Arrow)
                Arrow.Dispose()
                p.Dispose()
                g.Dispose()
            Case Else
        End Select
    End Sub
End Class
