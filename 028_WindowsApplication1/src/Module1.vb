Module Module1
    ' DIGCF flags (bits)
    Public Const DIGCF_DEFAULT As Short = &H1                ' Return devices for default class(es) (plug and play only)
    Public Const DIGCF_PRESENT As Short = &H2                ' Only return present devices
    Public Const DIGCF_ALLCLASSES As Short = &H4             '  Return devices for any installed class (not compatible)
    Public Const DIGCF_PROFILE As Short = &H8                '  Only return devices in the current hardware profile
    Public Const DIGCF_DEVICEINTERFACE As Short = &H10       ' enumerate devices which expose interface
    Private Const INVALID_HANDLE_VALUE = (-1)
    Private Const INTERFACE_DETAIL_SIZE = 1024
    Private Declare Function SetupDiCreateDeviceInfoList Lib "setupapi.dll" (ByRef _class As Guid, ByVal Handle As Integer) As Integer
    Private Declare Function SetupDiCreateDeviceInfoListEx Lib "setupapi.dll" Alias "SetupDiCreateDeviceInfoListExW" (ByRef _class As Guid, ByVal Handle As Integer, ByVal Machine As String, ByVal Reserved As Integer) As Integer
    Private Declare Function SetupDiDestroyDeviceInfoList Lib "setupapi.dll" (ByVal List As Integer) As Boolean
    Private Declare Function SetupDiGetClassDevs Lib "setupapi.dll" Alias "SetupDiGetClassDevsW" (ByRef _class As Guid, ByVal Enumerator As String, ByVal Parent As Integer, ByVal Flag As Integer) As Integer
    Private Declare Function SetupDiGetClassDevsEx Lib "setupapi.dll" Alias "SetupDiGetClassDevsExW" (ByRef _class As Guid, ByVal Enumerator As String, ByVal Parent As Integer, ByVal Code As Integer, ByVal List As Integer, ByVal Machine As String, ByVal Reserved As Integer) As Integer
    Private Declare Function SetupDiEnumDeviceInfo Lib "setupapi.dll" (ByVal List As Integer, ByVal Index As Integer, ByRef Device As SP_DEVINFO_DATA) As Boolean
    Private Declare Function SetupDiEnumDeviceInterfaces Lib "setupapi.dll" (ByVal List As Integer, ByRef Device As SP_DEVICE_INTERFACE_DATA, ByRef _class As Guid, ByVal Index As Integer, ByRef InterfaceData As SP_DEVICE_INTERFACE_DATA) As Boolean
    Private Declare Function SetupDiGetDeviceInterfaceDetail Lib "setupapi.dll" Alias "SetupDiGetDeviceInterfaceDetailW" (ByVal List As Integer, ByRef _interface As SP_DEVICE_INTERFACE_DATA, ByRef Detail As Integer, ByVal Size As Integer, ByRef Length As Integer, ByRef Device As SP_DEVICE_INTERFACE_DATA) As Boolean
    Private Declare Function SetupDiGetDeviceRegistryProperty Lib "setupapi.dll" Alias "SetupDiGetDeviceRegistryPropertyA" (ByVal DeviceInfoSet As Integer, ByRef DeviceInfoData As SP_DEVINFO_DATA, ByVal PropertyIndex As DEVICEPROPERTYINDEX, ByRef PropertyRegDataType As REGPROPERTYTYPES, ByVal PropertyBuffer As String, ByVal PropertyBufferSize As Integer, ByRef RequiredSize As Integer) As Integer
    Private Declare Function QueryDosDevice Lib "KERNEL32.DLL" Alias "QueryDosDeviceW" (ByVal Device As String, ByVal Path As String, ByVal Length As Integer) As Integer
    Public Enum SetupErrors
        ERROR_INSUFFICIENT_BUFFER = 122 '  The data area passed to a system call is too small. 
        ERROR_INVALID_DATA = 13 '  The data is invalid. 
        ERROR_NO_MORE_ITEMS = 259 '  No more data is available. 
    End Enum

    Public Enum DEVICEPROPERTYINDEX
        ' Property identifiers for SetupDiGetDeviceRegistryProperty().
        SPDRP_DEVICEDESC = 0 ' Device description (R/W)
        SPDRP_HARDWAREID = 1 ' Hardware ID (R/W)
        SPDRP_COMPATIBLEIDS = 2 ' Compatible ID list (R/W)
        SPDRP_SERVICE = 4 ' Driver service name (R/W)
        SPDRP_CLASS = 7 ' Setup class (R/W)
        SPDRP_CLASSGUID = 8 ' Setup class GUID (R/W)
        SPDRP_DRIVER = 9 ' Driver key name (R/W)
        SPDRP_CONFIGFLAGS = 10 ' Device configuration flags (R/W)
        SPDRP_MFG = 11 ' Device manufacturer (R/W)
        SPDRP_FRIENDLYNAME = 12 ' Device friendly name (R/W)
        SPDRP_LOCATION_INFORMATION = 13 ' Location information (R/W)
        SPDRP_PHYSICAL_DEVICE_OBJECT_NAME = 14 ' Physical device object name (R)
        SPDRP_CAPABILITIES = 15 ' Device capabilities (R)
        SPDRP_UI_NUMBER = 16 ' UI number (R)
        SPDRP_UPPERFILTERS = 17 ' Upper filter driver list (R/W)
        SPDRP_LOWERFILTERS = 18 ' Lower filter driver list (R/W)
        SPDRP_BUSTYPEGUID = 19 ' Bus type GUID (R)
        SPDRP_LEGACYBUSTYPE = 20 ' Legacy bus type (R)
        SPDRP_BUSNUMBER = 21 ' Bus number (R)
        SPDRP_ENUMERATOR_NAME = 22 '  Enumerator name (R)
        SPDRP_SECURITY = 23 ' Security descriptor (R/W)
        SPDRP_SECURITY_SDS = 24 ' Security descriptor string (R/W)
        SPDRP_DEVTYPE = 25 '  Device type (R/W)
        SPDRP_EXCLUSIVE = 26 ' Device is exclusive-access (R/W)
        SPDRP_CHARACTERISTICS = 27 ' Device characteristics (R/W)
        SPDRP_ADDRESS = 28 ' Device address (R)
    End Enum

    Public Enum REGPROPERTYTYPES
        ' Property types for SetupDiGetDeviceRegistryProperty().
        REG_SZ = 1 ' Unicode string
        REG_EXPAND_SZ = 2 ' Unicode [expandable] string
        REG_BINARY = 3 ' Free-form binary
        REG_DWORD = 4
        REG_DWORD_LITTLE_ENDIAN = 4 ' 32-bit number 
        REG_DWORD_BIG_ENDIAN = 5 ' 32-bit number 
        REG_MULTI_SZ = 7  ' Multiple Unicode strings
    End Enum

    ' Returned by the different enumerating devices functions.
    Private Structure DeviceStructure
        Dim Result As Integer
        Dim List As Integer
        Dim _class As Guid
        Dim Flag As Integer
        Dim Machine As String
    End Structure

    Friend Structure Guid
        Dim Data1 As Integer
        Dim Data2 As Short
        Dim Data3 As Short
        Dim Byte0 As Byte
        Dim Byte1 As Byte
        Dim Byte2 As Byte
        Dim Byte3 As Byte
        Dim Byte4 As Byte
        Dim Byte5 As Byte
        Dim Byte6 As Byte
        Dim Byte7 As Byte
    End Structure

    ' To retrieve detail about a predefined kind of device.
    Private Structure SP_DEVICE_INTERFACE_DATA
        Dim cbSize As Integer
        Dim InterfaceGuid As Guid
        Dim Flag As Integer
        Dim Reserved As Integer
    End Structure
    ' To test the predefined kind of device with calls such as SetupDiGetDeviceInterfaceDetail.
    Private Structure SP_DEVICE_INTERFACE_DETAIL_DATA
        Dim cbSize As Integer
        Dim DevicePath As String
    End Structure
    ' Returned by many calls such as SetupDiEnumDeviceInfo.
    Friend Structure SP_DEVINFO_DATA
        Dim cbSize As Integer
        Dim Guid As Guid
        Dim devInst As Integer
        Dim Reserved As Integer
    End Structure
    ' Some calls such as SetupDiGetClassDevs fill this structure.
    Private Structure SP_DEVINFO_LIST_DETAIL_DATA
        Dim cbSize As Integer
        Dim Id As Guid
        Dim Handle As Integer
        Dim DevName As String
    End Structure

    ''' <summary>
    ''' Requires a top-level node keyed "Root". Without it, tv.Nodes("Root") is Nothing and the
    ''' lookup throws.
    ''' </summary>
    Private Function NodeExists(ByVal tv As TreeView, ByVal sKey As String) As Boolean
        ' Business: Check if the node already exists
        '
        If tv.Nodes("Root").Nodes(sKey) Is Nothing Then
            NodeExists = False
        Else
            NodeExists = True
        End If
    End Function

    ''' <summary>
    ''' Returns the property as text, or "" when the device lacks it or the read fails. Failures
    ''' other than a missing property also raise a modal message box.
    ''' </summary>
    Friend Function GetSetupRegSetting(ByVal hDevInfo As Integer, ByVal DID As SP_DEVINFO_DATA, ByVal RegSetting As DEVICEPROPERTYINDEX) As String
        ' Parameters:
        ' hDevInfo      A handle to a device information set that contains a device information element.
        ' DID    An SP_DEVINFO_DATA structure that specifies a device information element in hDevInfo.
        ' RegSetting     The registry property (SPDRP_xxx code) to be read. SPDRP_xxx code are defined in Setupapi.h. For existing codes, see SetupDiSetDeviceRegistryProperty.
        ' PropertyRegDataType   Receives the data type code of the property returned in the property buffer.
        ' PropertyBufferSize    Receives the required size of the property buffer in bytes, even if SetupDiGetDeviceRegistryProperty fails (for example, if the buffer is too small).
        Dim PropertyBufferSize As Integer
        Dim temp As Integer
        Dim bufferCount As String = ""
        Dim bufferValue As String = ""
        Dim PropertyIndex As DEVICEPROPERTYINDEX = RegSetting
        Dim PropertyRegDataType As REGPROPERTYTYPES
        Dim Result As Integer
        Dim ErrorCode As SetupErrors
        ' This first call passes an empty buffer of size zero only to learn the property's data
        ' type and the size it needs. The real read happens in the second call.
        Result = SetupDiGetDeviceRegistryProperty(hDevInfo, DID, PropertyIndex, PropertyRegDataType, "", 0, PropertyBufferSize)
        If Result = 0 Then
            ' error
            ErrorCode = Err.LastDllError
            ' ERROR_INSUFFICIENT_BUFFER is the expected result of the sizing call.
            ' ERROR_INVALID_DATA means the device has no such property, so "" comes back with no
            ' message. Any other error shows a message box and still returns "".
            If ErrorCode = SetupErrors.ERROR_INSUFFICIENT_BUFFER Then
                ' The property buffer has to be as large as PropertyBufferSize.
                Select Case (PropertyRegDataType)
                    Case REGPROPERTYTYPES.REG_SZ, REGPROPERTYTYPES.REG_EXPAND_SZ, REGPROPERTYTYPES.REG_BINARY, REGPROPERTYTYPES.REG_MULTI_SZ
                        ' The ANSI entry point and Ansi Declare marshalling make one character per
                        ' byte, so PropertyBufferSize spaces hold the whole value with its
                        ' terminating null.
                        bufferCount = Space(PropertyBufferSize)
                        Result = SetupDiGetDeviceRegistryProperty(hDevInfo, DID, RegSetting, PropertyRegDataType, bufferCount, Len(bufferCount), PropertyBufferSize)
                    Case REGPROPERTYTYPES.REG_DWORD_BIG_ENDIAN, REGPROPERTYTYPES.REG_DWORD_LITTLE_ENDIAN
                        bufferCount = Space(PropertyBufferSize)
                        Result = SetupDiGetDeviceRegistryProperty(hDevInfo, DID, RegSetting, PropertyRegDataType, bufferCount, Len(bufferCount), PropertyBufferSize)
                        temp = BitConverter.ToInt32(System.Text.Encoding.Default.GetBytes(bufferCount), 0)
                        If PropertyRegDataType = REGPROPERTYTYPES.REG_DWORD_BIG_ENDIAN Then
                            temp = System.Net.IPAddress.NetworkToHostOrder(temp)
                        End If
                        bufferCount = temp
                        temp = temp + 1
                        PropertyBufferSize = Len(bufferCount) + 1
                End Select
                ' On success the trailing null is dropped. For example, a value "PCI" reports a
                ' size of 4 and 3 characters are kept. For REG_MULTI_SZ only the final null goes,
                ' and the inner separators stay.
                If Result Then
                    ' Returns data
                    '
                    bufferValue = Left(bufferCount, PropertyBufferSize - 1)
                Else
                    ' Error
                    '
                    MsgBox("Error while dermitting Regestryproperty")
                End If
            ElseIf ErrorCode <> SetupErrors.ERROR_INVALID_DATA Then
                MsgBox("Error, can't get Regestryproperty")
            End If
        End If
        Return bufferValue
    End Function

    Public Function EnumAllDevices(ByVal tv As TreeView) As Integer
        ' Business: Enumerate all devices and show them in a Treeview
        Dim DeviceInfoData As SP_DEVINFO_DATA
        Dim bSuccess As Boolean
        Dim hDevInfo As Integer
        Dim cntr As Integer
        Dim device_name As String
        Dim class_name As String
        Dim nodeKey As String
        Dim classGuid As New Guid

        DeviceInfoData = New SP_DEVINFO_DATA
        ' A zeroed class GUID with DIGCF_ALLCLASSES asks for devices of every installed class.
        ' Without DIGCF_PRESENT, devices not currently attached are included too.
        hDevInfo = SetupDiGetClassDevs(classGuid, Nothing, 0, DIGCF_ALLCLASSES)
        ' The root node is added before the handle check, so it exists even when enumeration
        ' fails. All later lookups depend on the key "Root".
        tv.Nodes.Add("Root", System.Environment.MachineName)

        ' On an invalid handle the function returns 0 and the tree holds only the root node.
        If hDevInfo <> INVALID_HANDLE_VALUE Then
            cntr = 0
            bSuccess = True
            ' cbSize must be set before the first SetupDiEnumDeviceInfo call, or that call fails.
            DeviceInfoData.cbSize = Len(DeviceInfoData)

            ' Get information about the first element in the set of devices.
            ' Add this to the treeview
            Do While bSuccess
                ' The index runs from 0 and the call returns False once it passes the last device,
                ' which ends the loop.
                bSuccess = SetupDiEnumDeviceInfo(hDevInfo, cntr, DeviceInfoData)

                If bSuccess Then
                    ' The class GUID text keys the class node, so all devices of one class share a
                    ' node. Devices with no class GUID are grouped under "---".
                    nodeKey = GetSetupRegSetting(hDevInfo, DeviceInfoData, DEVICEPROPERTYINDEX.SPDRP_CLASSGUID)
                    If nodeKey = "" Then
                        nodeKey = "---"
                    End If
                    ' The class name is read only when the node is created, so the first device
                    ' seen for a class decides its label.
                    If Not (NodeExists(tv, nodeKey)) Then
                        class_name = GetSetupRegSetting(hDevInfo, DeviceInfoData, DEVICEPROPERTYINDEX.SPDRP_CLASS)
                        tv.Nodes("Root").Nodes.Add(nodeKey, class_name)
                    End If
                    ' The friendly name is preferred, and the device description is the fallback
                    ' when it is empty.
                    device_name = GetSetupRegSetting(hDevInfo, DeviceInfoData, DEVICEPROPERTYINDEX.SPDRP_FRIENDLYNAME)
                    If device_name = "" Then
                        device_name = GetSetupRegSetting(hDevInfo, DeviceInfoData, DEVICEPROPERTYINDEX.SPDRP_DEVICEDESC)
                    End If
                    If (device_name = "") Then
                        device_name = "---"
                    End If
                    ' Device nodes get an empty key and are never looked up by key, so devices
                    ' with the same name each get their own node.
                    tv.Nodes("Root").Nodes(nodeKey).Nodes.Add("", device_name)
                    cntr = cntr + 1
                End If
            Loop
            ' The set is destroyed only after every property read, since each read uses hDevInfo.
            SetupDiDestroyDeviceInfoList(hDevInfo)
            tv.Nodes("Root").Expand()
            ' cntr equals the number of device nodes added.
            EnumAllDevices = cntr
        End If
    End Function
End Module
