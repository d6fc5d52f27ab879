Imports System.Drawing, System.Windows.Forms
Imports System.Drawing.Drawing2D

<System.ComponentModel.DesignerCategory("")>
<System.Windows.Forms.Design.ToolStripItemDesignerAvailability(System.Windows.Forms.Design.ToolStripItemDesignerAvailability.All)>
Public Class tsiImage
    Inherits ToolStripDropDownItem

    'A lot of the dpi scaling code exists for the eventuality that I should need it
    'I'm fairly sure that propper vector handling would also scale properly...
    'but it works enough and I don't have time to completely test image blocks
    'If anyone out there wants this feature, please feel free to mail in with tests
    'and bug reports.
    Private OrigWidth As Integer
    ''' <summary>
    ''' Both values come from a throwaway ToolStripMenuItem, so they hold that item's default size
    ''' on this system.
    ''' </summary>
    Private OrigHeight As Integer

    Public Sub New()


        MyBase.New()

        'Get Orig Res
        Using G As New ToolStripMenuItem

            OrigWidth = G.Width
            OrigHeight = G.Height

        End Using

        ' This must run after OrigHeight is read, because MySize is built from it.
        Resize()


    End Sub


    Private Sub Resize()

        ' This sets the base size directly, because the overridden Size setter below discards
        ' every value.
        MyBase.Size = MySize

    End Sub

#Region "Properties"

    ''' <summary>
    ''' Always show as a dropdown.
    ''' </summary>
    <System.ComponentModel.DefaultValue(False)>
    Public Property Persistent As Boolean
        Get
            Return mc_Persistent
        End Get
        Set(value As Boolean)
            mc_Persistent = value
        End Set
    End Property
    Dim mc_Persistent As Boolean

    ''' <summary>
    ''' The size of the image, in tiles
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(Size), "8, 5")>
    Public Property ImageBlockSize As Size
        Get
            Return mc_BlockSize
        End Get
        Set(value As Size)
            mc_BlockSize = value
            Resize()
            Invalidate()
        End Set
    End Property
    Dim mc_BlockSize As Size = New Size(8, 5)

#End Region

#Region "Inherits"

    ''' <summary>
    ''' My own version of size. Also helps to prevent circular references
    ''' </summary>
    Private ReadOnly Property MySize() As Size
        Get

            ' Both sides are multiplied by OrigHeight, so each tile is a square as tall as a
            ' default menu item. With a height of 22 and blocks of 8 x 5, the item is 176 x 110.
            Return New Size(mc_BlockSize.Width * OrigHeight, mc_BlockSize.Height * OrigHeight)

        End Get
    End Property

    ''' <summary>
    ''' We do not need text.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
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
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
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
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property Size() As Size
        Get
            Return MySize
        End Get
        Set(ByVal value As Size)
            ' The value is ignored on purpose. The size only ever comes from MySize.
            Return
        End Set
    End Property

    Dim mc_Image As System.Drawing.Image

    Public Overrides Property Image() As System.Drawing.Image
        Get
            Return mc_Image
        End Get
        Set(value As System.Drawing.Image)
            mc_Image = value
            ' Only the reference is stored, and nothing here disposes it. Invalidate makes Paint
            ' draw the new image.
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Avoid confusion (We don't know what happens when it is set)
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overrides Property DisplayStyle() As ToolStripItemDisplayStyle
        Get
            ' This is fixed at None so the base class draws neither image nor text. The Paint
            ' handler does all the drawing.
            Return ToolStripItemDisplayStyle.None

        End Get
        Set(ByVal value As ToolStripItemDisplayStyle)
            ' Set requests are dropped so the style stays None.
            Return

        End Set
    End Property

    ''' <summary>
    ''' This thing cannot be 'selected'. It's actually much more complicated that it looks.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overrides ReadOnly Property CanSelect() As Boolean
        Get
            ' Because this returns False, the item never takes the menu selection or keyboard
            ' focus.
            Return False
        End Get

    End Property

    ''' <summary>
    ''' This has drop down items, but is not a drop down
    ''' </summary>
    Public Overrides ReadOnly Property HasDropDownItems() As Boolean
        Get
            ' This simply reports Persistent.
            Return mc_Persistent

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
            ' The size is pushed to the base again whenever the text changes.
            Resize()

        End Set
    End Property

#End Region

    Private Sub tsiColorPickerItem_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

    End Sub

    Private Sub tsiColorPickerItem_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint


        If mc_Image IsNot Nothing Then
            ' The rectangle is worked out in item-local coordinates from the origin, using MySize
            ' rather than Bounds.
            Dim DRect As RectangleF = DrawingFunctions.GetBestFitRect(New RectangleF(Point.Empty, MySize), New RectangleF(Point.Empty, mc_Image.Size), DrawingFunctions.BestFitStyle.Stretch)

            e.Graphics.DrawImage(mc_Image, DRect)

        Else

            ' With no image, a placeholder outline is drawn in menu text colour at half alpha (127
            ' of 255).
            Using Pen As New Pen(Color.FromArgb(127, Color.FromKnownColor(KnownColor.MenuText)))

                ' The minus one keeps the right and bottom edges inside the item. DrawRectangle
                ' covers Width + 1 by Height + 1 pixels.
                e.Graphics.DrawRectangle(Pen, New Rectangle(0, 0, MySize.Width - 1, MySize.Height - 1))

            End Using

        End If
    End Sub

End Class
