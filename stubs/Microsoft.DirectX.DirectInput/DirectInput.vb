' Stand-in for Managed DirectX DirectInput (Microsoft.DirectX.DirectInput), which is not to be had here.
' A plain game-controller device over the Linux joystick interface: the controllers are the files
' /dev/input/js* (or those the environment variable DIRECTINPUT_JOYSTICKS names, a path with * for
' any characters in the file name). Each file is read as a stream of 8-byte js events (time,
' value, type, number); buttons and axes are those the events name. Axes are scaled through the
' calibration points, dead zone and saturation to the range the code sets. The js interface has
' no points of view: they read -1 (centred).
Imports System.IO
Imports System.Threading

Public Enum DeviceClass
    GameControl = 4
End Enum

<Flags>
Public Enum EnumDevicesFlags
    AttachedOnly = 1
End Enum

<Flags>
Public Enum CooperativeLevelFlags
    Exclusive = 1
    Background = 8
End Enum

Public Enum DeviceDataFormat
    Joystick = 3
End Enum

Public Enum ParameterHow
    ById = 1
    ByDevice = 2
End Enum

Public Structure InputRange
    Public Min As Integer
    Public Max As Integer

    Public Sub New(ByVal min As Integer, ByVal max As Integer)
        Me.Min = min
        Me.Max = max
    End Sub
End Structure

Public Structure CalibrationPoint
    Public RawData As Integer
    Public ScalingValue As Integer
End Structure

Public Class DeviceInstance
    Public ReadOnly InstanceGuid As Guid
    Friend ReadOnly Path As String

    Friend Sub New(ByVal path As String)
        Me.Path = path
        InstanceGuid = New Guid(Security.Cryptography.MD5.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(path)))
    End Sub
End Class

Public Class DeviceList
    Implements IEnumerable

    Friend ReadOnly Items As New List(Of DeviceInstance)

    Public ReadOnly Property Count As Integer
        Get
            Return Items.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Items.GetEnumerator()
    End Function
End Class

Public Class Manager

    ''' <summary>The attached game controllers: the js device files that exist.</summary>
    Public Shared Function GetDevices(ByVal deviceType As DeviceClass, ByVal flags As EnumDevicesFlags) As DeviceList
        Dim list As New DeviceList()
        Dim pattern As String = Environment.GetEnvironmentVariable("DIRECTINPUT_JOYSTICKS")
        If String.IsNullOrEmpty(pattern) Then pattern = "/dev/input/js*"
        Dim folder As String = System.IO.Path.GetDirectoryName(pattern)
        If deviceType = DeviceClass.GameControl AndAlso Directory.Exists(folder) Then
            Dim files() As String = Directory.GetFiles(folder, System.IO.Path.GetFileName(pattern))
            Array.Sort(files)
            For Each f As String In files
                list.Items.Add(New DeviceInstance(f))
            Next
        End If
        Return list
    End Function

    Friend Shared Function Find(ByVal guid As Guid) As String
        For Each d As DeviceInstance In GetDevices(DeviceClass.GameControl, EnumDevicesFlags.AttachedOnly)
            If d.InstanceGuid = guid Then Return d.Path
        Next
        Throw New ArgumentException("No attached game controller has this instance GUID.")
    End Function

End Class

''' <summary>One button or axis of a device. The low two bits of ObjectId mark an axis.</summary>
Public Class DeviceObjectInstance
    Public ReadOnly ObjectId As Integer

    Friend Sub New(ByVal objectId As Integer)
        Me.ObjectId = objectId
    End Sub
End Class

Public Class DeviceProperties

    Public AxisModeAbsolute As Boolean
    Friend Range As New InputRange(0, 65535)
    Friend Saturation As Integer = 10000
    Friend DeadZone As Integer = 0
    Friend ReadOnly Calibration As New Dictionary(Of Integer, CalibrationPoint())

    Public Sub SetRange(ByVal how As ParameterHow, ByVal obj As Integer, ByVal value As InputRange)
        Range = value
    End Sub

    Public Sub SetSaturation(ByVal how As ParameterHow, ByVal obj As Integer, ByVal value As Integer)
        Saturation = value
    End Sub

    Public Sub SetDeadZone(ByVal how As ParameterHow, ByVal obj As Integer, ByVal value As Integer)
        DeadZone = value
    End Sub

    Public Sub SetCalibrationPoints(ByVal how As ParameterHow, ByVal obj As Integer, ByVal points() As CalibrationPoint)
        Calibration(obj) = points
    End Sub

    ''' <summary>A js axis value (-32767..32767) as raw data 0..65535, through the calibration
    ''' points, dead zone and saturation (hundredths of a percent of the half travel), into the range.</summary>
    Friend Function Scale(ByVal objectId As Integer, ByVal value As Integer) As Integer
        Dim raw As Double = (value + 32767) * 65535.0 / 65534.0
        Dim points As CalibrationPoint() = Nothing
        If Calibration.TryGetValue(objectId, points) Then
            Dim xs As New List(Of Double) From {0}, ys As New List(Of Double) From {0}
            For Each p As CalibrationPoint In points
                xs.Add(p.RawData) : ys.Add(p.ScalingValue)
            Next
            xs.Add(65535) : ys.Add(65535)
            For i As Integer = 1 To xs.Count - 1
                If raw <= xs(i) Then
                    raw = ys(i - 1) + (raw - xs(i - 1)) * (ys(i) - ys(i - 1)) / (xs(i) - xs(i - 1))
                    Exit For
                End If
            Next
        End If
        Dim d As Double = (raw - 32767.5) / 32767.5
        Dim a As Double = Math.Abs(d) * 10000
        If a <= DeadZone Then
            d = 0
        ElseIf a >= Saturation Then
            d = Math.Sign(d)
        Else
            d = Math.Sign(d) * (a - DeadZone) / (Saturation - DeadZone)
        End If
        Return CInt(Math.Round(Range.Min + (d + 1) / 2 * (Range.Max - Range.Min)))
    End Function

End Class

Public Class JoystickState
    Private ReadOnly axes(5) As Integer
    Private ReadOnly buttons(127) As Byte

    Friend Sub New(ByVal axes() As Integer, ByVal buttons() As Byte)
        Array.Copy(axes, Me.axes, 6)
        Array.Copy(buttons, Me.buttons, 128)
    End Sub

    Public ReadOnly Property X As Integer
        Get
            Return axes(0)
        End Get
    End Property
    Public ReadOnly Property Y As Integer
        Get
            Return axes(1)
        End Get
    End Property
    Public ReadOnly Property Z As Integer
        Get
            Return axes(2)
        End Get
    End Property
    Public ReadOnly Property Rx As Integer
        Get
            Return axes(3)
        End Get
    End Property
    Public ReadOnly Property Ry As Integer
        Get
            Return axes(4)
        End Get
    End Property
    Public ReadOnly Property Rz As Integer
        Get
            Return axes(5)
        End Get
    End Property

    ''' <summary>128 buttons: &amp;H80 pressed, 0 released.</summary>
    Public Function GetButtons() As Byte()
        Return CType(buttons.Clone(), Byte())
    End Function

    Public Function GetPointOfView() As Integer()
        Return New Integer() {-1, -1, -1, -1}
    End Function
End Class

''' <summary>A game controller read from its js device file by a reader thread.</summary>
Public Class Device

    Public ReadOnly Properties As New DeviceProperties()
    Private ReadOnly path As String
    Private ReadOnly stream As FileStream
    Private ReadOnly axisValues As New SortedDictionary(Of Integer, Integer)
    Private ReadOnly buttonValues As New SortedDictionary(Of Integer, Boolean)
    Private caughtUp, lost, acquired, formatSet, closed As Boolean

    Public Sub New(ByVal instanceGuid As Guid)
        path = Manager.Find(instanceGuid)
        stream = New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 8)
        Dim reader As New Thread(AddressOf ReadEvents)
        reader.IsBackground = True
        reader.Start()
        ' A device sends one event per button and axis when opened; a file is read to its end.
        For i As Integer = 1 To 20
            If caughtUp Then Exit For
            Thread.Sleep(10)
        Next
    End Sub

    Private Sub ReadEvents()
        Dim e(7) As Byte
        Try
            Do Until closed
                Dim n As Integer = 0
                Do While n < 8
                    Dim got As Integer = stream.Read(e, n, 8 - n)
                    If got = 0 Then
                        caughtUp = True
                        If closed Then Exit Sub
                        Thread.Sleep(10)
                    End If
                    n += got
                Loop
                Dim value As Integer = BitConverter.ToInt16(e, 4)
                Dim kind As Integer = e(6) And &H7F
                SyncLock axisValues
                    If kind = 1 Then buttonValues(e(7)) = value <> 0
                    If kind = 2 Then axisValues(e(7)) = value
                End SyncLock
            Loop
        Catch ex As IOException
            lost = True
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    ''' <summary>The axes and buttons the device has reported.</summary>
    Public ReadOnly Property Objects As List(Of DeviceObjectInstance)
        Get
            Dim list As New List(Of DeviceObjectInstance)
            SyncLock axisValues
                For Each a As Integer In axisValues.Keys
                    list.Add(New DeviceObjectInstance((a << 8) Or 2))
                Next
                For Each b As Integer In buttonValues.Keys
                    list.Add(New DeviceObjectInstance((b << 8) Or 4))
                Next
            End SyncLock
            Return list
        End Get
    End Property

    Public Sub SetCooperativeLevel(ByVal owner As System.Windows.Forms.Control, ByVal flags As CooperativeLevelFlags)
        ' A js device file is shared by every reader and needs no window: there is nothing to set.
    End Sub

    Public Sub SetDataFormat(ByVal format As DeviceDataFormat)
        formatSet = True
    End Sub

    Public Sub Acquire()
        If Not formatSet Then Throw New InvalidOperationException("Set the data format before acquiring the device.")
        acquired = True
    End Sub

    ''' <summary>Releases the device file.</summary>
    Public Sub Unacquire()
        acquired = False
        closed = True
        stream.Dispose()
    End Sub

    ''' <summary>The axes X, Y, Z, Rx, Ry, Rz are js axes 0 to 5; buttons are js buttons 0 to 127.</summary>
    Public ReadOnly Property CurrentJoystickState As JoystickState
        Get
            If lost Then Throw New IOException("The device " & path & " is lost.")
            If Not acquired Then Throw New InvalidOperationException("The device is not acquired.")
            Dim axes(5) As Integer, buttons(127) As Byte
            SyncLock axisValues
                For i As Integer = 0 To 5
                    If axisValues.ContainsKey(i) Then axes(i) = Properties.Scale((i << 8) Or 2, axisValues(i))
                Next
                For Each b As KeyValuePair(Of Integer, Boolean) In buttonValues
                    If b.Key < 128 AndAlso b.Value Then buttons(b.Key) = &H80
                Next
            End SyncLock
            Return New JoystickState(axes, buttons)
        End Get
    End Property

    ''' <summary>Starts the joystick tester jstest-gtk on this device where it is installed.</summary>
    Public Sub RunControlPanel()
        For Each dir As String In Environment.GetEnvironmentVariable("PATH").Split(":"c)
            If File.Exists(System.IO.Path.Combine(dir, "jstest-gtk")) Then
                Process.Start(System.IO.Path.Combine(dir, "jstest-gtk"), """" & path & """")
                Exit Sub
            End If
        Next
    End Sub

End Class
