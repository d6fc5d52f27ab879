' Wraps one DirectInput game controller for Form1. JoyOpen picks the first attached controller,
' sets its axes to 0–65535 and acquires it. Each poll calls JoyReadState to copy the current state
' into JoyState, and ReadJoystickString and ShowBars then render that shared snapshot. DEV stays
' Nothing when no controller is attached or after a failed read. Every routine except
' ReadJoystickString checks DEV first, so ReadJoystickString must only run after a successful
' JoyReadState.
Imports Microsoft.DirectX.DirectInput

Module Module_Joystick
    Private DEV As Microsoft.DirectX.DirectInput.Device ' Joystick Object
    Private JoyState As JoystickState

    ''' <summary>
    ''' The axis range is given to the device and to the track bars, so every axis value read fits a
    ''' bar's Minimum..Maximum.
    ''' </summary>
    Private RangeMax As Integer = 65535
    Private RangeMin As Integer = 0


    Friend Sub JoyOpen()
        ' The bars are set up before any device is found, so they get their range even when no
        ' controller is attached.
        SetBarsMinMax()

        Dim DevList As DeviceList = Manager.GetDevices(DeviceClass.GameControl, EnumDevicesFlags.AttachedOnly)
        ' Nothing is used here as an Integer, so it is zero and the test means at least one
        ' attached controller.
        If DevList.Count > Nothing Then
            For Each DevInst As DeviceInstance In DevList
                Dim DevName As Guid = DevInst.InstanceGuid
                DEV = New Device(DevName)
                ' Calibration runs before the range, saturation and dead zone are set.
                SetProps()
                DEV.Properties.AxisModeAbsolute = True
                DEV.Properties.SetRange(ParameterHow.ByDevice, 0, New InputRange(RangeMin, RangeMax))
                ' DirectInput expresses saturation and dead zone in hundredths of a percent of the
                ' range, so 10000 is the full range and 1000 is a 10% dead zone around centre.
                DEV.Properties.SetSaturation(ParameterHow.ByDevice, 0, 10000)
                DEV.Properties.SetDeadZone(ParameterHow.ByDevice, 0, 1000)
                ' Background plus Exclusive keeps input flowing while the form lacks focus and
                ' claims the device for this application.
                DEV.SetCooperativeLevel(Form1, CooperativeLevelFlags.Background Or CooperativeLevelFlags.Exclusive)
                DEV.SetDataFormat(DeviceDataFormat.Joystick)
                DEV.Acquire()
                ' Only the first attached controller is opened.
                Exit For
            Next
        End If
    End Sub
    Private Sub SetProps()
        For Each Obj As DeviceObjectInstance In DEV.Objects
            ' The low two bits of an object ID mark relative or absolute axes, so only axes get
            ' calibration points.
            If (Obj.ObjectId And &H3) <> 0 Then
                Dim Points As CalibrationPoint() = New CalibrationPoint(1) {}
                ' These two points map raw 31768..33768 onto scaled 32758..32778, squeezing 2000
                ' raw units around centre into 20.
                Points(0).RawData = 31768
                Points(0).ScalingValue = 32758
                Points(1).RawData = 33768
                Points(1).ScalingValue = 32778
                DEV.Properties.SetCalibrationPoints(ParameterHow.ById, Obj.ObjectId, Points)
            End If
        Next
    End Sub
    Private Sub SetBarsMinMax()
        Form1.TrackBar1.Maximum = RangeMax
        Form1.TrackBar2.Maximum = RangeMax
        Form1.TrackBar3.Maximum = RangeMax
        Form1.TrackBar4.Maximum = RangeMax

        Form1.TrackBar1.Minimum = RangeMin
        Form1.TrackBar2.Minimum = RangeMin
        Form1.TrackBar3.Minimum = RangeMin
        Form1.TrackBar4.Minimum = RangeMin

        ' Integer division gives (65535 - 0) \ 20 = 3276, about twenty ticks per bar.
        Form1.TrackBar1.TickFrequency = (RangeMax - RangeMin) \ 20
        Form1.TrackBar2.TickFrequency = (RangeMax - RangeMin) \ 20
        Form1.TrackBar3.TickFrequency = (RangeMax - RangeMin) \ 20
        Form1.TrackBar4.TickFrequency = (RangeMax - RangeMin) \ 20
    End Sub

    Friend Sub JoyClose()
        If DEV Is Nothing Then Exit Sub
        DEV.Unacquire()
        DEV = Nothing
    End Sub
    Friend Function JoyReadState() As Boolean
        If DEV Is Nothing Then Return (False)
        Try
            JoyState = DEV.CurrentJoystickState
            Return (True)
        Catch
            ' After a failed read the device is released and DEV cleared, so every later poll
            ' returns False until JoyOpen runs again.
            JoyClose()
            Return (False)
        End Try
    End Function

    Friend Sub JoyControlPanel()
        If DEV Is Nothing Then Exit Sub
        DEV.RunControlPanel()
    End Sub

    Friend Sub JoyVibrate()
        If DEV Is Nothing Then Exit Sub
    End Sub

    Friend Function ReadJoystickString() As String
        Dim S As String = ""
        '-------------------------------------------------------------------
        'BUTTONS
        Dim ButtonState As Byte() = JoyState.GetButtons()
        ' Exactly the first sixteen button bytes are listed, whatever the device reports.
        S &= "Buttons: " : For I As Integer = 0 To 15
            S &= ButtonState(I).ToString & " "
        Next
        S &= vbCrLf
        '-------------------------------------------------------------------
        'AXES
        S &= "X: " & JoyState.X.ToString & vbCrLf
        S &= "Y: " & JoyState.Y.ToString & vbCrLf
        S &= "Z: " & JoyState.Z.ToString & vbCrLf
        S &= "RZ: " & JoyState.Rz.ToString & vbCrLf
        S &= "RX: " & JoyState.Rx.ToString & vbCrLf
        S &= "RY: " & JoyState.Ry.ToString & vbCrLf
        '-------------------------------------------------------------------
        'POV
        Dim pov As Integer() = JoyState.GetPointOfView()
        S &= "PointOfView (0): " & pov(0).ToString & vbCrLf
        S &= "PointOfView (1): " & pov(1).ToString & vbCrLf
        '-------------------------------------------------------------------
        Return S
    End Function

    Friend Sub ShowBars(ByVal bar1 As System.Windows.Forms.TrackBar, ByVal bar2 As System.Windows.Forms.TrackBar, ByVal bar3 As System.Windows.Forms.TrackBar, ByVal bar4 As System.Windows.Forms.TrackBar)
        If DEV Is Nothing Then Exit Sub
        '-------------------------------------------------------------------
        'AXES
        bar1.Value = JoyState.X
        bar2.Value = JoyState.Y
        bar3.Value = JoyState.Z
        bar4.Value = JoyState.Rz
        '-------------------------------------------------------------------
    End Sub

    Friend Sub ShowPointOfView()
        If DEV Is Nothing Then Exit Sub
        '-------------------------------------------------------------------
        'POV
        Dim pov As Integer() = JoyState.GetPointOfView()
        '-------------------------------------------------------------------
    End Sub

End Module
