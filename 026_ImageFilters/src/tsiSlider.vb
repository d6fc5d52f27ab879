Imports System.Drawing, System.Windows.Forms
Imports System.Drawing.Drawing2D

<System.ComponentModel.DefaultEvent("ValueChanged")> _
<System.ComponentModel.DesignerCategory("")>
<System.Windows.Forms.Design.ToolStripItemDesignerAvailability(System.Windows.Forms.Design.ToolStripItemDesignerAvailability.All)>
Public Class tsiSlider
    Inherits ToolStripDropDownItem

    ''' <summary>
    ''' These hold the default menu item size, read once in the constructor.
    ''' </summary>
    Private OrigWidth As Integer
    Private OrigHeight As Integer
    'Sliders used in MS packages cannot handle... more than one of anything, ever, period, no exceptions, no questions, no discussion.
    'It's nice to have something simple, that works well every time without issues, Can you see me glaring at Visual Studio's new dock behaviors?
    'No, you can't, I'm typing in text...
    'there was supposed to be a hyperlink here, but that will not count as a source. I must be repeatedly shown evidence of THERE BEING NO ISSUES.
    '*sigh*
    'Yeah... If these controls had event intercepts, it would have never occured to me that I could use something better... perhaps even better than ImageFilters? DUH

    Private ThumbSize As Size  'This is the size of the thumb on the slider

    Public Sub New()
        MyBase.New()

        'Get Orig Res
        Using M As New ToolStripMenuItem

            OrigWidth = M.Width
            OrigHeight = M.Height

        End Using

        ' The 1x1 bitmap only supplies a Graphics so the thumb size can be measured before any
        ' paint happens.
        Using B As New Bitmap(1, 1), G = Graphics.FromImage(B)
            ' Without visual styles (Mono) TrackBarRenderer throws; the classic thumb is 11 x 21.
            ThumbSize = If(TrackBarRenderer.IsSupported, TrackBarRenderer.GetBottomPointingThumbSize(G, VisualStyles.TrackBarThumbState.Normal), New Size(11, 21))

        End Using

        ' This must run after ThumbSize is set, because MySize uses ThumbSize.Height.
        Resize()

        ' With AutoToolTip off, the base tooltip cannot compete with the value tooltip. With
        ' AutoSize off, base layout cannot resize the item from its text.
        AutoToolTip = False
        AutoSize = False

    End Sub

    Private Sub Resize()

        MyBase.Size = MySize

    End Sub

#Region "Properties"

    ''' <summary>
    ''' Show a tooltip on slides
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)>
    Public Property SliderToolTip As Boolean
        Get
            Return mc_SliderToolTip
        End Get
        Set(value As Boolean)
            mc_SliderToolTip = value
        End Set
    End Property
    Dim mc_SliderToolTip As Boolean = True

    ''' <summary>
    ''' Width of this item in tiles
    ''' </summary>
    <System.ComponentModel.DefaultValue(8)>
    Public Property BlockWidth As Integer
        Get
            Return mc_BlockWidth
        End Get
        Set(value As Integer)
            mc_BlockWidth = value
        End Set
    End Property
    Dim mc_BlockWidth As Integer = 8

    ''' <summary>
    ''' The lowest value tthe slider can represent
    ''' </summary>
    <System.ComponentModel.DefaultValue(0)>
    Public Property Minimum As Integer
        Get
            Return mc_Minimum
        End Get
        Set(value As Integer)
            ' Changing Minimum or Maximum does not re-clamp the current value. Value is only
            ' clamped when it is set.
            If mc_Minimum = value Then Return
            mc_Minimum = value
            Invalidate()

        End Set
    End Property
    Dim mc_Minimum As Integer = 0

    ''' <summary>
    ''' The highest value the slider can represent
    ''' </summary>
    <System.ComponentModel.DefaultValue(100)>
    Public Property Maximum As Integer
        Get
            Return mc_Maximum
        End Get
        Set(value As Integer)
            If mc_Maximum = value Then Return
            mc_Maximum = value
            Invalidate()

        End Set
    End Property
    Dim mc_Maximum As Integer = 100

    ''' <summary>
    ''' Occurs when the thumb is moved
    ''' </summary>
    ''' <param name="sender">A reference to this control</param>
    ''' <param name="e">Have fun</param>
    Public Event ValueChanged(sender As System.Object, e As System.EventArgs)

    ''' <summary>
    ''' The value, in some unit, the slider represents
    ''' </summary>
    <System.ComponentModel.DefaultValue(0)>
    Public Property Value() As Integer
        Get
            Return mc_Value
        End Get
        Set(ByVal value As Integer)
            ' The order is Max then Min, so Minimum wins if the bounds cross. With Minimum 10,
            ' Maximum 5 and value 7, this gives 5 and then 10.
            value = Math.Min(value, mc_Maximum)
            value = Math.Max(value, mc_Minimum)
            ' ValueChanged is raised only on a real change, so repeated drag moves over the same
            ' value stay quiet.
            If mc_Value = value Then Return
            mc_Value = value
            Invalidate()
            ' The event is raised after the field is stored, so handlers read the new Value.
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Set
    End Property
    Dim mc_Value As Integer = 0

#End Region

#Region "Inherits"

    ''' <summary>
    ''' My own version of size. Also helps to prevent circular references
    ''' </summary>
    Private ReadOnly Property MySize() As Size
        Get

            ' The width is BlockWidth times the default item height, for example 8 x 22 = 176. The
            ' height is the larger of the default item height and the thumb height plus 4.
            Return New Size(mc_BlockWidth * OrigHeight, Math.Max(OrigHeight, ThumbSize.Height + 4)) '4 so thumb is not clipped

        End Get
    End Property

    ''' <summary>
    ''' We do not need text.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides Property TextAlign() As ContentAlignment
        Get
            Return MyBase.TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            MyBase.TextAlign = value
        End Set
    End Property

    ''' <summary>
    ''' We do not need text.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides Property TextDirection() As ToolStripTextDirection
        Get
            Return MyBase.TextDirection
        End Get
        Set(ByVal value As ToolStripTextDirection)
            MyBase.TextDirection = value
        End Set
    End Property

    ''' <summary>
    ''' We set this automattically.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Size() As Size
        Get
            Return MySize
        End Get
        Set(ByVal value As Size)
            ' Set requests are dropped. The size only ever comes from MySize.
            Return
        End Set
    End Property

    ''' <summary>
    ''' We do not, will not, have images.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Image As System.Drawing.Image
        Get
            ' This item never holds an image.
            Return Nothing
        End Get
        Set(value As System.Drawing.Image)
            Return
        End Set
    End Property

    ''' <summary>
    ''' Avoids confusion (We don't know what happens when it is set)
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Overrides Property DisplayStyle() As ToolStripItemDisplayStyle
        Get
            Return ToolStripItemDisplayStyle.None

        End Get
        Set(ByVal value As ToolStripItemDisplayStyle)
            Return

        End Set
    End Property

    ''' <summary>
    ''' These disappear when they lose focus. There's really no way to lose focus.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Overrides ReadOnly Property CanSelect() As Boolean
        Get
            Return False
        End Get

    End Property

    ''' <summary>
    ''' OF COURSE it has dropdown items.
    ''' </summary>
    Public Overrides ReadOnly Property HasDropDownItems() As Boolean
        Get
            ' This always reports True, whatever the item contains.
            Return True

        End Get

    End Property

    ''' <summary>
    ''' This inherited member is not used in the same way in this class as in normal menus
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get

        Set(ByVal value As String)

            MyBase.Text = value
            Resize()

        End Set
    End Property

#End Region

    Private Sub tsiColorPickerItem_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        ToolTip.Dispose()

    End Sub

    ''' <summary>
    ''' Use this property to set the state when drawing
    ''' </summary>
    ''' <remarks>
    ''' You don't actually use TrackBar renderer. All you need is a rerepsentation of
    ''' the drawing to verify use over individual elements.
    ''' </remarks>
    Private Property TrackState As System.Windows.Forms.VisualStyles.TrackBarThumbState
        Get
            Return mc_TrackState
        End Get

        Set(ByVal value As System.Windows.Forms.VisualStyles.TrackBarThumbState)
            ' Repainting only on a state change keeps mouse moves over the same area from
            ' redrawing.
            If mc_TrackState = value Then Return
            mc_TrackState = value
            Invalidate()

        End Set
    End Property
    Dim mc_TrackState As System.Windows.Forms.VisualStyles.TrackBarThumbState


    ''' <summary>
    ''' Attempts to determine a value based on a click location
    ''' </summary>
    ''' <param name="X">X-coordinate relative to current control</param>
    ''' <remarks>Is sometimes wrong, but gets it right most of the time. Better than nothing.</remarks>
    Private Sub SetValueFromXCord(ByVal X As Integer)

        'Variables we need:
        'Width of the control
        'Width of the thumb
        'Range of values

        Dim PixelValue As Integer = Math.Round(X - ThumbSize.Width / 2)

        ' X is taken as the thumb centre, so half a thumb is subtracted first. That position is
        ' scaled over the travel width, Width minus the thumb width, and the Value setter clamps
        ' positions past either end. With Width 176, a thumb of 10 and X = 88, PixelValue is 83,
        ' and 100 * 83 / 166 = 50.
        Value = Math.Round(mc_Minimum + ((mc_Maximum - mc_Minimum) * (PixelValue / (Me.Width - ThumbSize.Width))))

    End Sub

    ''' <summary>
    ''' The pointer in this item's coordinates (Mono hands items the menu's mouse position, not
    ''' their own).
    ''' </summary>
    Private Function ItemPoint() As Point
        Dim p As Point = Parent.PointToClient(Control.MousePosition)
        p.Offset(-Bounds.X, -Bounds.Y)
        Return p
    End Function

    ''' <summary>
    ''' The form the menu belongs to, which carries the value tooltip: Mono's ToolTip takes only a
    ''' window on a Form, which a menu is not.
    ''' </summary>
    Private Function TipWindow() As Control
        Dim item As ToolStripItem = Me
        Do While TypeOf item.Owner Is ToolStripDropDown AndAlso DirectCast(item.Owner, ToolStripDropDown).OwnerItem IsNot Nothing
            item = DirectCast(item.Owner, ToolStripDropDown).OwnerItem
        Loop
        Return If(CType(item.Owner.FindForm(), Control), Parent)
    End Function

    ''' <summary>
    ''' Tooltip Mockups
    ''' </summary>
    Private WithEvents ToolTip As New ToolTip

    ''' <summary>
    ''' A value of -1 means no value tooltip is showing. It is compared with Value so the tooltip is
    ''' only reshown when the value changes.
    ''' </summary>
    Private ToolTipValue As Integer = -1

    ''' <summary>
    ''' Handles Changing Value
    ''' </summary>
    Private Sub tsiSlider_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        ' While pressed, every move drags the thumb, even outside the thumb rectangle.
        If TrackState = VisualStyles.TrackBarThumbState.Pressed Then

            'We are currently sliding this thumb


            SetValueFromXCord(ItemPoint().X)

            If mc_SliderToolTip Then

                If ToolTipValue <> Value Then

                    ' DoEvents dispatches queued messages, so this handler can be re-entered by
                    ' further mouse moves before the tooltip shows.
                    Application.DoEvents()   'Ensure we have painted before displaying a tooltip
                    ' The tooltip is placed on Parent at the item's top-right corner, because
                    ' Bounds is in parent coordinates.
                    ToolTip.Show(Value.ToString, TipWindow(), TipWindow().PointToClient(Parent.PointToScreen(New Point(Bounds.Right, Bounds.Y))))
                    ToolTipValue = Value

                End If

            End If

        Else

            If TrackPosition.Contains(ItemPoint()) Then

                'Indicate we could click and drag if we wished
                TrackState = VisualStyles.TrackBarThumbState.Hot

            Else
                'Abort any drag or anything like that
                TrackState = VisualStyles.TrackBarThumbState.Normal

            End If

        End If

    End Sub

    ''' <summary>
    ''' A pressed drag is not cancelled here. Only MouseUp ends it.
    ''' </summary>
    Private Sub tsiSlider_MouseLeave(sender As System.Object, e As System.EventArgs) Handles Me.MouseLeave
        'Cancel action
        If TrackState <> VisualStyles.TrackBarThumbState.Pressed Then

            ToolTip.Hide(TipWindow())
            ToolTipValue = -1
            TrackState = VisualStyles.TrackBarThumbState.Normal

        End If

    End Sub

    ''' <summary>
    ''' The current visible bounds of the slider thumb
    ''' </summary>
    Public ReadOnly Property TrackPosition As Rectangle
        Get
            Dim PixelWidth As Integer = Me.Width - ThumbSize.Width
            If mc_Maximum = mc_Minimum Then Return New Rectangle(Point.Empty, ThumbSize)
            ' The thumb left edge is the value's fraction of the range times the travel width.
            ' Value 50 in 0 to 100 with a travel of 166 gives X = 83. Y is always 0.
            Return New Rectangle(Point.Empty, ThumbSize) With {.X = (mc_Value - mc_Minimum) / (mc_Maximum - mc_Minimum) * PixelWidth}

        End Get
    End Property


    Private Sub tsiColorPickerItem_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        e.Graphics.SmoothingMode = SmoothingMode.HighQuality

        'Draw Thumb
        Dim State As System.Windows.Forms.VisualStyles.TrackBarThumbState = TrackState

        'Draw Track Rail
        Using p As New Pen(Color.FromArgb(127, Color.FromKnownColor(System.Drawing.KnownColor.MenuText)))
            ' The rail runs along the bottom pixel row, from the thumb centre at Minimum to the
            ' thumb centre at Maximum. Each of the two lines below adds a short upright tick at
            ' one end.
            e.Graphics.DrawLine(p, ThumbSize.Width \ 2, MySize.Height - 1, MySize.Width - ThumbSize.Width \ 2, MySize.Height - 1)
            e.Graphics.DrawLine(p, ThumbSize.Width \ 2, MySize.Height - 5, ThumbSize.Width \ 2, MySize.Height - 1)
            e.Graphics.DrawLine(p, MySize.Width - ThumbSize.Width \ 2, MySize.Height - 5, MySize.Width - ThumbSize.Width \ 2, MySize.Height - 1)
        End Using



        ' Disabled only affects drawing. TrackState itself keeps its value.
        If Not Enabled Then State = VisualStyles.TrackBarThumbState.Disabled

        ' The thumb is drawn at the top and points down to the rail.
        If TrackBarRenderer.IsSupported Then
            TrackBarRenderer.DrawBottomPointingThumb(e.Graphics, TrackPosition, State)
        Else
            ' Classic thumb: a face with a point at the bottom, lit while hot or pressed.
            Dim r As Rectangle = TrackPosition
            Dim thumb() As Point = {New Point(r.Left, r.Top), New Point(r.Right - 1, r.Top), New Point(r.Right - 1, r.Bottom - r.Width \ 2), New Point(r.Left + r.Width \ 2, r.Bottom - 1), New Point(r.Left, r.Bottom - r.Width \ 2)}
            Using b As New SolidBrush(If(State = VisualStyles.TrackBarThumbState.Disabled, SystemColors.Control, If(State = VisualStyles.TrackBarThumbState.Normal, SystemColors.ControlLight, SystemColors.Highlight)))
                e.Graphics.FillPolygon(b, thumb)
            End Using
            e.Graphics.DrawPolygon(SystemPens.ControlDarkDark, thumb)
        End If

    End Sub

    'Handles Thumb Click (Activation of MouseMove)
    Private Sub tsiSlider_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        'If over button then move to part of ToolStrip bounds that are visible
        If TrackPosition.Contains(ItemPoint()) Then
            ' Cursor.Clip confines the pointer to a one-pixel-high screen strip across the item at
            ' the current height, so a drag can only move sideways.
            Cursor.Clip = New Rectangle(Parent.PointToScreen(Bounds.Location).X, Cursor.Position.Y, MyBase.Size.Width, 1)
            TrackState = VisualStyles.TrackBarThumbState.Pressed

            If mc_SliderToolTip Then

                If ToolTipValue <> Value Then

                    ' There is no DoEvents here, because no value has changed yet.
                    ToolTip.Show(Value.ToString, TipWindow(), TipWindow().PointToClient(Parent.PointToScreen(New Point(Bounds.Right, Bounds.Y))))
                    ToolTipValue = Value

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' The base closes the menu on a mouse-up (under Mono also for an item with drop-down items), so
    ''' only the slider's own handling runs: the menu stays open for the next move.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        tsiSlider_MouseUp(Me, e)
    End Sub

    Private Sub tsiSlider_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)

        ' MouseUp always hides the tooltip and releases the clip, even without a drag. Cursor.Clip
        ' is system-wide and would otherwise keep the pointer confined.
        ToolTip.Hide(TipWindow())
        ToolTipValue = -1

        Cursor.Clip = Nothing
        ' After a drag, the thumb shows Hot only if the pointer is still over it.
        If TrackPosition.Contains(ItemPoint()) Then
            TrackState = VisualStyles.TrackBarThumbState.Hot
        Else
            TrackState = VisualStyles.TrackBarThumbState.Normal
        End If

    End Sub

End Class
