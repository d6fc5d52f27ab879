''' <summary>
''' One connection to the local machine's WMI namespace root\cimv2, shared by every Win32_ wrapper.
''' </summary>
Friend Class Connection
    Private ReadOnly m_Scope As New ManagementScope("\\.\root\cimv2")

    Public Sub New()
        m_Scope.Connect()
    End Sub

    ''' <summary>
    ''' Returns every instance of the named WMI class.
    ''' </summary>
    Public Function GetInstances(ByVal className As String) As ManagementObjectCollection
        Using searcher As New ManagementObjectSearcher(m_Scope, New ObjectQuery("SELECT * FROM " & className))
            Return searcher.Get()
        End Using
    End Function
End Class
