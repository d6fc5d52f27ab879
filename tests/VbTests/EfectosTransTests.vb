Imports System.IO
Imports EfectosTrans

Public Class EfectosTransTests

    ''' <summary>Runs the form from 025's bin folder, as its start command does (images in "..").</summary>
    Private Shared Sub WithForm(ByVal test As Action(Of frmEfectos))
        ' The current directory is restored in Finally even if the test fails, so later tests see
        ' it unchanged.
        Dim here As String = Environment.CurrentDirectory
        ' Climbs five folders above the assembly's folder and goes into the project's src\bin, so
        ' relative image paths like ".." resolve as they do in a normal run.
        Environment.CurrentDirectory = Path.Combine(Path.GetDirectoryName(GetType(frmEfectos).Assembly.Location), "..", "..", "..", "..", "..", "025_EfectosTrans", "src", "bin")
        Try
            ' The form is disposed while the directory is still switched, before Finally restores
            ' it.
            Using form As New frmEfectos()
                form.Show()
                test(form)
            End Using
        Finally
            Environment.CurrentDirectory = here
        End Try
    End Sub

    <Fact>
    Public Sub ReproducirPlaysTheFramesFromTheOldImageToDibujo1()
        WithForm(Sub(form)
                     Dim grid As PropertyGrid = CType(GetMember(form, "PropertyGrid1"), PropertyGrid)
                     Dim pic As PictureBox = CType(GetMember(form, "pic"), PictureBox)
                     Dim estado As Label = CType(GetMember(form, "lblEstado"), Label)
                     Dim et As EfectosTrans.EfectosTrans = CType(grid.SelectedObject, EfectosTrans.EfectosTrans)
                     Assert.Equal(20, et.Pasos)
                     et.Efecto = EfectosTrans.EfectosTrans.TipoEfecto.CortinaHorizontal
                     ' A short interval makes the run quick; Pasos keeps its default of 20.
                     et.Intervalo = 5

                     Dim start As Image = pic.Image
                     Click(form, "btnReproducir_Click")
                     Assert.Equal("Efecto Iniciado...", estado.Text)
                     ' Every frame seen before the end: left of the curtain Dibujo1 opaque, right of it the
                     ' white start fading out (under an alpha GDI+ rounds its white a little below 255)
                     Dim seen As Image = start, frames As Integer = 0, wrong As Integer = 0
                     ' The function is called again and again; each new Image object put in pic
                     ' before the end message counts as a frame and is checked.
                     PumpUntil(Function()
                                   If pic.Image IsNot seen AndAlso estado.Text <> "Efecto Terminado" Then
                                       seen = pic.Image
                                       frames += 1
                                       Dim b As Bitmap = CType(seen, Bitmap)
                                       Dim l As Color = b.GetPixel(5, 300), r As Color = b.GetPixel(795, 300)
                                       ' The left pixel (x 5) must be opaque and not strongly blue
                                       ' at row 300; the right pixel (x 795) must be partly
                                       ' transparent with every channel above 200. Any frame
                                       ' outside these limits counts as wrong.
                                       If Not (l.A = 255 AndAlso l.B < 200 AndAlso r.A > 0 AndAlso r.A < 255 AndAlso Math.Min(r.R, Math.Min(r.G, r.B)) > 200) Then wrong += 1
                                   End If
                                   Return estado.Text = "Efecto Terminado"
                               End Function)
                     Assert.True(frames > 0)
                     Assert.Equal(0, wrong)
                     Assert.Equal("Efecto Terminado", estado.Text)
                     Dim final As Bitmap = CType(pic.Image, Bitmap)
                     ' At the end the right edge is opaque, so the whole picture is the new image.
                     Assert.Equal(255, final.GetPixel(795, 300).A)
                     Assert.True(final.GetPixel(5, 5).B > 200)     ' Dibujo1's blue sky
                 End Sub)
    End Sub

    <Fact>
    Public Sub CheckBoxSetsTheBackgroundAndTheTransparentColour()
        WithForm(Sub(form)
                     Dim pic As PictureBox = CType(GetMember(form, "pic"), PictureBox)
                     Dim check As CheckBox = CType(GetMember(form, "CheckBox1"), CheckBox)
                     Dim et As EfectosTrans.EfectosTrans = CType(GetMember(form, "et"), EfectosTrans.EfectosTrans)
                     Assert.NotNull(pic.BackgroundImage)
                     check.Checked = False
                     ' Unticking the box removes the background image.
                     Assert.Null(pic.BackgroundImage)
                     et.ColorTrans = Color.Black
                     check.Checked = True
                     Assert.Equal(New Size(800, 600), pic.BackgroundImage.Size)
                     ' Ticking it again sets an 800x600 background and puts the transparent colour
                     ' back to Color.Transparent, over the Black set just before.
                     Assert.Equal(Color.Transparent, et.ColorTrans)
                 End Sub)
    End Sub

End Class
