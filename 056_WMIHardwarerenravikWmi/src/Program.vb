''' <summary>
''' Builds one Connection and hands that same instance to thirty-seven objects named after Win32
''' hardware classes. It then prints each object's GetPropertyValues lines under a banner carrying
''' its type name. All thirty-seven objects are constructed before the first line is written, so
''' every constructor runs up front and output follows the fixed order of the print blocks below.
''' The blocks share nothing but the console: each asks its object for a list of strings and echoes
''' them unchanged. Main ends by waiting for a line of input before returning.
''' </summary>
Class Program
    ''' <summary>
    ''' Args is accepted but never read, so no command-line option changes which classes are queried
    ''' or the order they print in.
    ''' </summary>
    Friend shared Sub Main(ByVal args As String())
        ' Every object below receives this same reference, so any state held by it is shared by
        ' all thirty-seven of them rather than kept per class.
        Dim c As New Connection

        ' Construction happens here as one batch; if any constructor throws, Main stops before
        ' printing anything because nothing here is wrapped in a Try block.
        Dim o_Win32_BaseBoard As New Win32_BaseBoard(c)
        Dim o_Win32_Battery As New Win32_Battery(c)
        Dim o_Win32_BIOS As New Win32_BIOS(c)
        Dim o_Win32_Bus As New Win32_Bus(c)
        Dim o_Win32_CDROMDrive As New Win32_CDROMDrive(c)
        Dim o_Win32_DiskDrive As New Win32_DiskDrive(c)
        Dim o_Win32_DMAChannel As New Win32_DMAChannel(c)
        Dim o_Win32_Fan As New Win32_Fan(c)
        Dim o_Win32_FloppyController As New Win32_FloppyController(c)
        Dim o_Win32_FloppyDrive As New Win32_FloppyDrive(c)
        Dim o_Win32_IDEController As New Win32_IDEController(c)
        Dim o_Win32_IRQResource As New Win32_IRQResource(c)
        Dim o_Win32_Keyboard As New Win32_Keyboard(c)
        Dim o_Win32_MemoryDevice As New Win32_MemoryDevice(c)
        Dim o_Win32_NetworkAdapter As New Win32_NetworkAdapter(c)
        Dim o_Win32_NetworkAdapterConfiguration As New Win32_NetworkAdapterConfiguration(c)
        Dim o_Win32_OnBoardDevice As New Win32_OnBoardDevice(c)
        Dim o_Win32_ParallelPort As New Win32_ParallelPort(c)
        Dim o_Win32_PCMCIController As New Win32_PCMCIController(c)
        Dim o_Win32_PhysicalMedia As New Win32_PhysicalMedia(c)
        Dim o_Win32_PhysicalMemory As New Win32_PhysicalMemory(c)
        Dim o_Win32_PortConnector As New Win32_PortConnector(c)
        Dim o_Win32_PortResource As New Win32_PortResource(c)
        Dim o_Win32_POTSModem As New Win32_POTSModem(c)
        Dim o_Win32_Processor As New Win32_Processor(c)
        Dim o_Win32_SCSIController As New Win32_SCSIController(c)
        Dim o_Win32_SerialPort As New Win32_SerialPort(c)
        Dim o_Win32_SerialPortConfiguration As New Win32_SerialPortConfiguration(c)
        Dim o_Win32_SoundDevice As New Win32_SoundDevice(c)
        Dim o_Win32_SystemEnclosure As New Win32_SystemEnclosure(c)
        Dim o_Win32_TapeDrive As New Win32_TapeDrive(c)
        Dim o_Win32_TemperatureProbe As New Win32_TemperatureProbe(c)
        Dim o_Win32_UninterruptiblePowerSupply As New Win32_UninterruptiblePowerSupply(c)
        Dim o_Win32_USBController As New Win32_USBController(c)
        Dim o_Win32_USBHub As New Win32_USBHub(c)
        Dim o_Win32_VideoController As New Win32_VideoController(c)
        ' To add a class, construct it here with c and add a matching print block below; declaring
        ' without printing leaves an unused local, while printing without declaring does not
        ' compile.
        Dim o_Win32_VoltageProbe As New Win32_VoltageProbe(c)


        ' The blank line separates one class's output from the previous class's; for this first
        ' block it simply leaves an empty line at the top.
        Console.WriteLine("")
        ' GetType().ToString gives the namespace-qualified runtime type name, and the fixed prefix
        ' and suffix add eight characters each, so the banner is 16 characters longer than that
        ' name.
        Console.WriteLine("------| " & o_Win32_BaseBoard.GetType().ToString & " |------")
        ' GetPropertyValues is called once per block and its result is iterated directly; an empty
        ' list prints only the banner, while a Nothing result makes For Each throw a
        ' NullReferenceException and ends the program.
        For Each str_line As String In o_Win32_BaseBoard.GetPropertyValues()
            ' Each string is written as-is on its own line, so any layout such as name and value
            ' pairing comes entirely from GetPropertyValues.
            Console.WriteLine(str_line)
        Next

        ' Every remaining block repeats the same three steps (blank line, banner, property lines)
        ' and differs only in which object it uses.
        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_Battery.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_Battery.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_BIOS.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_BIOS.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_Bus.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_Bus.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_CDROMDrive.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_CDROMDrive.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_DiskDrive.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_DiskDrive.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_DMAChannel.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_DMAChannel.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_Fan.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_Fan.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_FloppyController.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_FloppyController.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_FloppyDrive.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_FloppyDrive.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_IDEController.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_IDEController.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_IRQResource.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_IRQResource.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_Keyboard.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_Keyboard.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_MemoryDevice.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_MemoryDevice.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        ' As with every block, an exception inside this object's GetPropertyValues stops all later
        ' classes from printing, because nothing in Main catches it.
        Console.WriteLine("------| " & o_Win32_NetworkAdapter.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_NetworkAdapter.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        ' Output order follows the order of the blocks in the source, which here matches the
        ' construction order above, so moving a block changes only where its output appears.
        Console.WriteLine("------| " & o_Win32_NetworkAdapterConfiguration.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_NetworkAdapterConfiguration.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_OnBoardDevice.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_OnBoardDevice.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_ParallelPort.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_ParallelPort.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_PCMCIController.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_PCMCIController.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_PhysicalMedia.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_PhysicalMedia.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_PhysicalMemory.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_PhysicalMemory.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_PortConnector.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_PortConnector.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_PortResource.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_PortResource.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_POTSModem.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_POTSModem.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_Processor.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_Processor.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_SCSIController.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_SCSIController.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_SerialPort.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_SerialPort.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_SerialPortConfiguration.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_SerialPortConfiguration.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_SoundDevice.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_SoundDevice.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_SystemEnclosure.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_SystemEnclosure.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_TapeDrive.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_TapeDrive.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_TemperatureProbe.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_TemperatureProbe.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        ' Long names give long banners: Win32_UninterruptiblePowerSupply is 32 characters, so with
        ' the 16 fixed characters the banner is 48 characters plus the namespace and its dot.
        Console.WriteLine("------| " & o_Win32_UninterruptiblePowerSupply.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_UninterruptiblePowerSupply.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_USBController.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_USBController.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_USBHub.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_USBHub.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        Console.WriteLine("------| " & o_Win32_VideoController.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_VideoController.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        Console.WriteLine("")
        ' This is the last block of output; after it, nothing appears except what the user types
        ' at the ReadLine below.
        Console.WriteLine("------| " & o_Win32_VoltageProbe.GetType().ToString & " |------")
        For Each str_line As String In o_Win32_VoltageProbe.GetPropertyValues()
            Console.WriteLine(str_line)
        Next

        ' ReadLine blocks until Enter is pressed or input ends, which keeps a console window open
        ' long enough to read the output; the text it returns is discarded.
        Console.ReadLine()

    End Sub
End Class
