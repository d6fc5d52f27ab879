Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Reflection

''' <summary>
''' Efecto de transición: lleva una propiedad de imagen de un control (p. ej. PictureBox.Image) desde
''' la imagen que tiene hasta la imagen de un archivo, cuadro a cuadro con un temporizador. En cada
''' cuadro la imagen nueva se descubre según el efecto elegido, y lo que aún no cubre muestra la
''' imagen anterior desvaneciéndose hacia ColorTrans (con Transparent deja ver el fondo del control).
''' Al terminar, la propiedad queda con la imagen nueva y se lanza EffectEnded en el hilo del control.
''' </summary>
Public Class EfectosTrans

    Public Enum TipoEfecto
        Fundido
        CortinaHorizontal
        CortinaVertical
        Persianas
        Circulo
        Disolver
    End Enum

    Public Event EffectEnded(ByVal sender As Object, ByVal e As EventArgs)

    Private ReadOnly m_Archivo As String
    Private ReadOnly m_Control As Control
    Private ReadOnly m_Propiedad As PropertyInfo
    Private ReadOnly m_Imagen As Image
    Private m_Pasos As Integer
    Private m_Efecto As TipoEfecto = TipoEfecto.Fundido
    Private m_ColorTrans As Color = Color.Black
    Private WithEvents m_Timer As New Timer()

    ' Estado de una reproducción
    Private m_Origen As Image
    Private m_Paso As Integer
    Private m_Cuadro As Image
    Private m_Orden As Integer()

    ''' <param name="archivo">Imagen final del efecto.</param>
    ''' <param name="control">Control cuya propiedad se anima.</param>
    ''' <param name="propiedad">Nombre de la propiedad, de tipo Image.</param>
    ''' <param name="pasos">Número de cuadros del efecto.</param>
    Public Sub New(ByVal archivo As String, ByVal control As Control, ByVal propiedad As String, ByVal pasos As Integer)
        m_Archivo = archivo
        m_Control = control
        m_Propiedad = control.GetType().GetProperty(propiedad)
        If m_Propiedad Is Nothing OrElse Not GetType(Image).IsAssignableFrom(m_Propiedad.PropertyType) Then
            Throw New ArgumentException(String.Format("{0} no tiene una propiedad de imagen '{1}'.", control.Name, propiedad), "propiedad")
        End If
        ' Leída por un stream: el GDI+ de Mono abre una ruta por su cuenta, sin MONO_IOMAP. Se pasa a
        ' 32 bits con alfa, que es como el GDI+ de Mono aplica la transparencia de un ColorMatrix.
        Using leida As Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(archivo)))
            m_Imagen = New Bitmap(leida.Width, leida.Height, PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(m_Imagen)
                g.DrawImage(leida, 0, 0, leida.Width, leida.Height)
            End Using
        End Using
        Me.Pasos = pasos
        m_Timer.Interval = 40
    End Sub

    <Category("Transición"), Description("Archivo de la imagen final.")> _
    Public ReadOnly Property Archivo() As String
        Get
            Return m_Archivo
        End Get
    End Property

    <Category("Transición"), Description("Control y propiedad que se animan.")> _
    Public ReadOnly Property Destino() As String
        Get
            Return m_Control.Name & "." & m_Propiedad.Name
        End Get
    End Property

    <Category("Transición"), Description("Forma en que aparece la imagen nueva.")> _
    Public Property Efecto() As TipoEfecto
        Get
            Return m_Efecto
        End Get
        Set(ByVal value As TipoEfecto)
            m_Efecto = value
        End Set
    End Property

    <Category("Transición"), Description("Número de cuadros del efecto.")> _
    Public Property Pasos() As Integer
        Get
            Return m_Pasos
        End Get
        Set(ByVal value As Integer)
            m_Pasos = Math.Max(1, value)
        End Set
    End Property

    <Category("Transición"), Description("Milisegundos entre cuadros.")> _
    Public Property Intervalo() As Integer
        Get
            Return m_Timer.Interval
        End Get
        Set(ByVal value As Integer)
            m_Timer.Interval = Math.Max(1, value)
        End Set
    End Property

    <Category("Transición"), Description("Color al que se desvanece la imagen anterior; Transparent deja ver el fondo del control.")> _
    Public Property ColorTrans() As Color
        Get
            Return m_ColorTrans
        End Get
        Set(ByVal value As Color)
            m_ColorTrans = value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property EnCurso() As Boolean
        Get
            Return m_Timer.Enabled
        End Get
    End Property

    ''' <summary>
    ''' Empieza el efecto desde la imagen actual de la propiedad; si ya estaba en curso, vuelve a empezar
    ''' desde el cuadro que se ve.
    ''' </summary>
    Public Sub Start()
        m_Timer.Stop()
        Dim actual As Image = CType(m_Propiedad.GetValue(m_Control, Nothing), Image)
        Dim origen As New Bitmap(m_Imagen.Width, m_Imagen.Height, PixelFormat.Format32bppArgb)
        If actual IsNot Nothing Then
            Using g As Graphics = Graphics.FromImage(origen)
                g.DrawImage(actual, 0, 0, origen.Width, origen.Height)
            End Using
        End If
        If m_Origen IsNot Nothing Then m_Origen.Dispose()
        m_Origen = origen
        ' Orden al azar de los bloques para Disolver
        Dim n As Integer = BloquesX() * BloquesY()
        Dim rnd As New Random()
        m_Orden = Enumerable.Range(0, n).OrderBy(Function(i) rnd.Next()).ToArray()
        m_Paso = 0
        m_Timer.Start()
    End Sub

    Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        m_Paso += 1
        If m_Paso >= m_Pasos Then
            m_Timer.Stop()
            Mostrar(m_Imagen)
            RaiseEvent EffectEnded(Me, EventArgs.Empty)
        Else
            Mostrar(Cuadro(CSng(m_Paso / m_Pasos)))
        End If
    End Sub

    ''' <summary>Pone la imagen en la propiedad y libera el cuadro anterior.</summary>
    Private Sub Mostrar(ByVal img As Image)
        m_Propiedad.SetValue(m_Control, img, Nothing)
        If m_Cuadro IsNot Nothing AndAlso m_Cuadro IsNot img Then m_Cuadro.Dispose()
        m_Cuadro = If(img Is m_Imagen, Nothing, img)
    End Sub

    ''' <summary>El cuadro del efecto en la fracción t (0 a 1) del recorrido.</summary>
    Private Function Cuadro(ByVal t As Single) As Bitmap
        Dim w As Integer = m_Imagen.Width, h As Integer = m_Imagen.Height
        Dim bmp As New Bitmap(w, h, PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(bmp)
            ' La imagen anterior se desvanece hacia ColorTrans
            g.Clear(m_ColorTrans)
            DibujarConAlfa(g, m_Origen, 1.0F - t, w, h)
            If m_Efecto = TipoEfecto.Fundido Then
                DibujarConAlfa(g, m_Imagen, t, w, h)
            Else
                Using r As Region = Zona(t, w, h)
                    g.Clip = r
                    g.DrawImage(m_Imagen, 0, 0, w, h)
                End Using
            End If
        End Using
        Return bmp
    End Function

    ''' <summary>Parte ya descubierta de la imagen nueva en la fracción t.</summary>
    Private Function Zona(ByVal t As Single, ByVal w As Integer, ByVal h As Integer) As Region
        Select Case m_Efecto
            Case TipoEfecto.CortinaHorizontal
                Return New Region(New RectangleF(0, 0, w * t, h))
            Case TipoEfecto.CortinaVertical
                Return New Region(New RectangleF(0, 0, w, h * t))
            Case TipoEfecto.Persianas
                Dim r As New Region(Rectangle.Empty)
                For y As Integer = 0 To h - 1 Step 40
                    r.Union(New RectangleF(0, y, w, 40 * t))
                Next
                Return r
            Case TipoEfecto.Circulo
                Dim radio As Single = CSng(Math.Sqrt(w * w + h * h) / 2 * t)
                Using path As New GraphicsPath()
                    path.AddEllipse(w / 2.0F - radio, h / 2.0F - radio, radio * 2, radio * 2)
                    Return New Region(path)
                End Using
            Case Else ' Disolver
                Dim r As New Region(Rectangle.Empty)
                Dim nx As Integer = BloquesX()
                For i As Integer = 0 To CInt(Math.Floor(m_Orden.Length * t)) - 1
                    r.Union(New Rectangle((m_Orden(i) Mod nx) * 16, (m_Orden(i) \ nx) * 16, 16, 16))
                Next
                Return r
        End Select
    End Function

    Private Function BloquesX() As Integer
        Return (m_Imagen.Width + 15) \ 16
    End Function

    Private Function BloquesY() As Integer
        Return (m_Imagen.Height + 15) \ 16
    End Function

    Private Shared Sub DibujarConAlfa(ByVal g As Graphics, ByVal img As Image, ByVal alfa As Single, ByVal w As Integer, ByVal h As Integer)
        Dim cm As New ColorMatrix()
        cm.Matrix33 = alfa
        Using ia As New ImageAttributes()
            ia.SetColorMatrix(cm)
            g.DrawImage(img, New Rectangle(0, 0, w, h), 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, ia)
        End Using
    End Sub

End Class
