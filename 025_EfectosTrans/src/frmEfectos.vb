Option Strict On
Option Explicit On 
Imports System.Drawing.Imaging

Partial Public Class frmEfectos

    Public Sub New()
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        'Agregar cualquier código de inicialización después de la llamada a InitializeComponent

    End Sub

    Private WithEvents et As EfectosTrans

    Private Sub frmEfectos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        et = New EfectosTrans("..\Dibujo1.jpg", Me.pic, "Image", 20)

        PropertyGrid1.SelectedObject = et

        ' Must come after et is created: setting Checked raises CheckedChanged, which writes
        ' et.ColorTrans.
        CheckBox1.Checked = True

    End Sub

    Private Sub btnReproducir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReproducir.Click
        et.Start()
        lblEstado.Text = "Efecto Iniciado..."
    End Sub

    Private Sub et_EffectEnded(ByVal sender As Object, ByVal e As System.EventArgs) Handles et.EffectEnded
        lblEstado.Text = "Efecto Terminado"
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            Try
                ' The path is relative to the working directory. If loading fails, the
                ' background and ColorTrans are left unchanged.
                ' Read through a stream: Mono's GDI+ opens a path itself, past MONO_IOMAP.
                pic.BackgroundImage = Global.System.Drawing.Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes("..\Dibujo2.jpg")))
                et.ColorTrans = Color.Transparent
                ' Refresh so the grid shows the ColorTrans value changed in code.
                PropertyGrid1.Refresh()
            Catch ex As Exception

            End Try
        Else
            pic.BackgroundImage = Nothing
        End If

    End Sub
End Class
