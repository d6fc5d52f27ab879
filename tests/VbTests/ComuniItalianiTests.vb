Imports System.IO
Imports System.Reflection

Public Class ComuniItalianiTests

    ''' <summary>
    ''' Loaded by name, and its types and members are reached only through reflection.
    ''' </summary>
    Private Shared ReadOnly CI As Assembly = Assembly.Load("ComuniItaliani")

    ' The part's My.Forms instances, the ones its Load_INI, Save_INI and message filter work on.
    Private Shared Function DefaultForm(ByVal name As String) As Form
        ' My.MyProject.Forms is a static property, and its member of a form's name gives that
        ' form's default instance, so repeated calls return the same form.
        Return CType(GetMember(StaticMember(CI.GetType("Comuni_Italiani.My.MyProject"), "Forms", True), name), Form)
    End Function

    ''' <summary>
    ''' Finds a static property or field regardless of its visibility.
    ''' </summary>
    Private Shared Function StaticMember(ByVal t As Type, ByVal name As String, ByVal isProperty As Boolean) As Object
        Const F As BindingFlags = BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
        If isProperty Then Return t.GetProperty(name, F).GetValue(Nothing)
        Return t.GetField(name, F).GetValue(Nothing)
    End Function

    Private Shared Function Map() As Form
        ' The data and settings files are written beside Application.StartupPath, where the
        ' program reads them; the settings move Form1 to left 30 and Form2 to top 40.
        Dim data As String = Path.Combine(Application.StartupPath, "ComuniItaliani.txt")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ComuniItaliani.txt"), data, True)
        File.WriteAllLines(Path.Combine(Application.StartupPath, "ComuniItaliani_ProgramIni.txt"), {"Form1_Left=  30", "Form2_Top=  40"})
        Dim f As Form = DefaultForm("Form1")
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Fills in the base town, radius and minimum population on Form2, runs one report handler and
    ''' returns the Report.txt it writes.
    ''' </summary>
    Private Shared Function Report(ByVal handler As String, ByVal km As String, ByVal minimum As String) As String
        Dim f2 As Form = DefaultForm("Form2")
        f2.Controls("txt_ComuneBase").Text = "trino"
        f2.Controls("txt_RaggioKm").Text = km
        f2.Controls("txt_AbitantiMinimi").Text = minimum
        Click(f2, handler)
        Return File.ReadAllText(Path.Combine(Application.StartupPath, "Report.txt"))
    End Function

    <Fact>
    Public Sub MapLoadsSortedDrawsEveryTownPansZoomsAndKeepsPositions()
        Dim f As Form = Map()
        Dim comuni As Array = CType(StaticMember(CI.GetType("Comuni_Italiani.Module_SaveLoad"), "Comuni", False), Array)
        ' 41 towns are loaded and sorted by name, so ALESSANDRIA comes first.
        Assert.Equal(41, comuni.Length)
        Assert.Equal("ALESSANDRIA", comuni.GetValue(0).GetType().GetField("Nome").GetValue(comuni.GetValue(0)))
        Assert.Equal(30, f.Left)
        Assert.Equal(40, DefaultForm("Form2").Top)

        ' Alessandria, first by name, has its dash on the map (lon 8.615, lat 44.913 at 36 px a degree).
        Dim pbox As PictureBox = CType(f.Controls("PBox"), PictureBox)
        Dim img As Bitmap = CType(pbox.Image, Bitmap)
        ' Centre plus (lon - 12) * 36 across and minus (lat - 42) * 36 down: (8.615 - 12) * 36 =
        ' -121.86, which rounds to -122, and (44.913 - 42) * 36 = 104.87, which rounds to 105.
        Dim x As Integer = pbox.Width \ 2 + CInt((8.615 - 12) * 36), y As Integer = pbox.Height \ 2 - CInt((44.913 - 42) * 36)
        Assert.Equal(Color.Black.ToArgb(), img.GetPixel(x, y).ToArgb())

        ' PageUp scales the zoom by 1.1, so 36 becomes 39.6.
        Run(f, "Form1_KeyDown", f, New KeyEventArgs(Keys.PageUp))
        Assert.Equal(39.6F, CSng(GetMember(f, "zx")), 3)
        Run(f, "Form1_KeyDown", f, New KeyEventArgs(Keys.Right))
        ' Right pans the centre longitude by 20 px at the current scale.
        Assert.Equal(12 + 20 / 39.6F, CSng(GetMember(f, "x0")), 3)
        ' The nested MessageFilter is built through its non-public constructor and given
        ' WM_MOUSEWHEEL (&H20A) with 120, one notch, in wParam's high word; True means it handled
        ' the message, and the zoom grows by 1.2.
        Dim wheel As IMessageFilter = CType(Activator.CreateInstance(f.GetType().GetNestedType("MessageFilter", BindingFlags.NonPublic), True), IMessageFilter)
        Dim m As Message = Message.Create(IntPtr.Zero, &H20A, New IntPtr(120 << 16), IntPtr.Zero)
        Assert.True(wheel.PreFilterMessage(m))
        Assert.Equal(39.6F * 1.2F, CSng(GetMember(f, "zx")), 3)
        ' Dragging 95 px down moves the centre latitude by 95 px at the current zoom.
        Run(f, "PBox_MouseDown", pbox, New MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0))
        Run(f, "PBox_MouseMove", pbox, New MouseEventArgs(MouseButtons.Left, 0, 100, 100 + 95, 0))
        Assert.Equal(42 + 95 / (39.6F * 1.2F), CSng(GetMember(f, "y0")), 3)
        Assert.StartsWith("Lat: ", CType(GetMember(f, "ToolStripStatusLabel1"), ToolStripStatusLabel).Text)

        f.Left = 50
        ' Save_INI writes the value padded with spaces; reading accepted the shorter padding
        ' written above.
        CI.GetType("Comuni_Italiani.Module_SaveLoad").GetMethod("Save_INI", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, Nothing)
        Assert.Contains("Form1_Left=            50", File.ReadAllText(Path.Combine(Application.StartupPath, "ComuniItaliani_ProgramIni.txt")))
    End Sub

    <Fact>
    Public Sub ReportsListTheTownsWithinTheRadiusInTheChosenOrder()
        Map()
        Dim f2 As Form = DefaultForm("Form2")
        ' The sort order is chosen before each report: by area here, then by population, then by
        ' name.
        Click(f2, "btn_OrdinaPerSuperfice_Click")
        ' Within 10 km of TRINO there are 7 towns; the base town comes first and the rest follow
        ' in the chosen order.
        Dim r As String = Report("btn_ReportMultiRigaConDati_Click", "10", "0")
        Assert.Contains(" Num. comuni: 7", r)
        Assert.Contains(Environment.NewLine & Environment.NewLine & "TRINO                              Provincia: VC  Regione: PIEMONTE Abitanti: 6800   Superfice: 70" & vbCrLf & "RONSECCO ", r)
        Assert.True(r.IndexOf("RONSECCO") < r.IndexOf("TRICERRO"))

        Click(f2, "btn_OrdinaPerAbitanti_Click")
        ' A 150 km radius with at least 100000 inhabitants lists the towns in falling order of
        ' population.
        r = Report("btn_ReportMultiRiga_Click", "150", "100000")
        Assert.Contains("MILANO" & vbCrLf & "TORINO" & vbCrLf & "GENOVA" & vbCrLf & "BERGAMO" & vbCrLf & "PIACENZA" & vbCrLf & "NOVARA" & vbCrLf & Environment.NewLine, r)

        Click(f2, "btn_OrdinaAlfabeticamente_Click")
        r = Report("btn_ReportMonoRiga_Click", "150", "0")
        ' In alphabetical order on one line there are 26 towns within 150 km, and BRESCIA is not
        ' among them.
        Assert.Contains(" Num. comuni: 26", r)
        Assert.Contains("ALESSANDRIA   AOSTA   ASTI   BERGAMO", r)
        Assert.DoesNotContain("BRESCIA", r)

        ' An empty radius reads as 0 km: not even the base town is nearer than that.
        Assert.Contains(" Num. comuni: 0", Report("btn_ReportMonoRiga_Click", "", "0"))
    End Sub

End Class
