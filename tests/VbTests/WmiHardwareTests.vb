Imports System.IO
Imports System.Reflection

Public Class WmiHardwareTests

    <Fact>
    Public Sub ReportPrintsEachClassWithThisMachinesValues()
        Dim output As New StringWriter()
        Dim savedOut = Console.Out, savedIn = Console.In
        Console.SetOut(output)
        Console.SetIn(New StringReader(""))
        Try
            Dim program = Assembly.Load("WMIHardwarerenravikWmi").GetType("WMI_Hardware.renravik.Wmi.Program")
            program.GetMethod("Main", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, New Object() {New String() {}})
        Finally
            Console.SetOut(savedOut)
            Console.SetIn(savedIn)
        End Try
        Dim lines = output.ToString().Replace(vbCr, "").Split(CChar(vbLf))
        Dim headings = lines.Where(Function(l) l.StartsWith("------| ")).ToList()
        Assert.Equal(37, headings.Count)
        Assert.Equal("------| WMI_Hardware.renravik.Wmi.Win32_BaseBoard |------", headings(0))
        Assert.Equal("------| WMI_Hardware.renravik.Wmi.Win32_VoltageProbe |------", headings(36))

        ' The processor section carries this machine's CPU model; a class it shows nothing of has no lines.
        Dim model = File.ReadAllLines("/proc/cpuinfo").First(Function(l) l.StartsWith("model name")).Split(":"c)(1).Trim()
        Dim cpu = Array.IndexOf(lines, "------| WMI_Hardware.renravik.Wmi.Win32_Processor |------")
        Assert.Equal("DeviceID: CPU0", lines(cpu + 1))
        Assert.Equal("Name: " & model, lines(cpu + 2))
        Dim modem = Array.IndexOf(lines, "------| WMI_Hardware.renravik.Wmi.Win32_POTSModem |------")
        Assert.Equal("", lines(modem + 1))
    End Sub

End Class
