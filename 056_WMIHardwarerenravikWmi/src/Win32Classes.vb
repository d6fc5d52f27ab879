''' <summary>
''' Base of the Win32_ wrappers: reads every instance of one WMI class through the connection when
''' built, and keeps one "Name: value" line per property of each instance.
''' </summary>
Friend MustInherit Class WmiClass
    Implements IWMI

    ''' <summary>
    ''' Filled once in the constructor and never refreshed. Lines of all instances follow one
    ''' another with no separator, so two instances give two runs of the same property names.
    ''' </summary>
    Private ReadOnly m_Lines As New List(Of String)

    ''' <summary>
    ''' The query runs while the object is being built, so each new wrapper asks WMI again and holds
    ''' a snapshot of that moment.
    ''' </summary>
    Protected Sub New(ByVal c As Connection, ByVal className As String)
        ' Instances come in the order WMI returns them, and each instance's properties in the
        ' order of its Properties collection.
        For Each mo As ManagementObject In c.GetInstances(className)
            For Each p As PropertyData In mo.Properties
                ' A property Caption with the string value X gives "Caption: X". A null value
                ' gives "Caption: ", because Convert.ToString returns an empty string for Nothing.
                m_Lines.Add(p.Name & ": " & ValueText(p.Value))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Turns one WMI value into text. Arrays are flattened one level: a UInt16 array of 3 and 4
    ''' gives "3, 4", an empty array gives "", and a null element adds an empty part.
    ''' </summary>
    Private Shared Function ValueText(ByVal value As Object) As String
        If TypeOf value Is Array Then
            Dim parts As New List(Of String)
            For Each item As Object In CType(value, Array)
                parts.Add(Convert.ToString(item))
            Next
            Return String.Join(", ", parts.ToArray())
        End If
        ' Convert.ToString formats numbers with the current culture, so 1.5 shows as "1,5" where
        ' the decimal separator is a comma. WMI dates reach this point as strings and stay in
        ' their raw form.
        Return Convert.ToString(value)
    End Function

    ''' <summary>
    ''' Returns the list itself, not a copy, so a caller's Add or Clear changes what every later
    ''' call returns.
    ''' </summary>
    Public Function GetPropertyValues() As IList(Of String) Implements IWMI.GetPropertyValues
        Return m_Lines
    End Function
End Class

''' <summary>
''' Each subclass only supplies one WMI class name, and constructing it runs one query through the
''' shared connection.
''' </summary>
Friend Class Win32_BaseBoard
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_BaseBoard")
    End Sub
End Class

Friend Class Win32_Battery
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_Battery")
    End Sub
End Class

Friend Class Win32_BIOS
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_BIOS")
    End Sub
End Class

Friend Class Win32_Bus
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_Bus")
    End Sub
End Class

Friend Class Win32_CDROMDrive
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_CDROMDrive")
    End Sub
End Class

Friend Class Win32_DiskDrive
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_DiskDrive")
    End Sub
End Class

Friend Class Win32_DMAChannel
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_DMAChannel")
    End Sub
End Class

Friend Class Win32_Fan
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_Fan")
    End Sub
End Class

Friend Class Win32_FloppyController
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_FloppyController")
    End Sub
End Class

Friend Class Win32_FloppyDrive
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_FloppyDrive")
    End Sub
End Class

Friend Class Win32_IDEController
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_IDEController")
    End Sub
End Class

Friend Class Win32_IRQResource
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_IRQResource")
    End Sub
End Class

Friend Class Win32_Keyboard
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_Keyboard")
    End Sub
End Class

Friend Class Win32_MemoryDevice
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_MemoryDevice")
    End Sub
End Class

Friend Class Win32_NetworkAdapter
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_NetworkAdapter")
    End Sub
End Class

Friend Class Win32_NetworkAdapterConfiguration
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_NetworkAdapterConfiguration")
    End Sub
End Class

Friend Class Win32_OnBoardDevice
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_OnBoardDevice")
    End Sub
End Class

Friend Class Win32_ParallelPort
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_ParallelPort")
    End Sub
End Class

''' <summary>
''' The string passed, Win32_PCMCIAController, is the class WMI looks up. It differs from this
''' class's own name.
''' </summary>
Friend Class Win32_PCMCIController
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_PCMCIAController")
    End Sub
End Class

Friend Class Win32_PhysicalMedia
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_PhysicalMedia")
    End Sub
End Class

Friend Class Win32_PhysicalMemory
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_PhysicalMemory")
    End Sub
End Class

Friend Class Win32_PortConnector
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_PortConnector")
    End Sub
End Class

Friend Class Win32_PortResource
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_PortResource")
    End Sub
End Class

Friend Class Win32_POTSModem
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_POTSModem")
    End Sub
End Class

Friend Class Win32_Processor
    Inherits WmiClass
    ''' <summary>
    ''' A machine with several processors gives several instances, so property names repeat, once
    ''' per processor.
    ''' </summary>
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_Processor")
    End Sub
End Class

Friend Class Win32_SCSIController
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_SCSIController")
    End Sub
End Class

Friend Class Win32_SerialPort
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_SerialPort")
    End Sub
End Class

Friend Class Win32_SerialPortConfiguration
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_SerialPortConfiguration")
    End Sub
End Class

Friend Class Win32_SoundDevice
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_SoundDevice")
    End Sub
End Class

Friend Class Win32_SystemEnclosure
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_SystemEnclosure")
    End Sub
End Class

Friend Class Win32_TapeDrive
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_TapeDrive")
    End Sub
End Class

Friend Class Win32_TemperatureProbe
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_TemperatureProbe")
    End Sub
End Class

Friend Class Win32_UninterruptiblePowerSupply
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_UninterruptiblePowerSupply")
    End Sub
End Class

Friend Class Win32_USBController
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_USBController")
    End Sub
End Class

Friend Class Win32_USBHub
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_USBHub")
    End Sub
End Class

Friend Class Win32_VideoController
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_VideoController")
    End Sub
End Class

''' <summary>
''' Here as in every subclass, a class with no instances on the machine leaves the list empty
''' instead of failing, because the loops simply run zero times.
''' </summary>
Friend Class Win32_VoltageProbe
    Inherits WmiClass
    Public Sub New(ByVal c As Connection)
        MyBase.New(c, "Win32_VoltageProbe")
    End Sub
End Class
