''' <summary>
''' Keeps the main form's position, size, window state and four text-box settings in a plain text
''' file named after the assembly in the startup folder, and keeps restored windows on screen.
''' Save_INI writes one "Name=   value" line per setting through the TabString overloads, with
''' bounds from GetFormRectangle. Load_INI reads each line back, splits it with ExtractParamName and
''' matches the name, so line order does not matter and unknown lines are ignored. Load_INI then
''' calls LimitFormPosition, which fills SB with the screen area from GetMaxScreenBounds before
''' EnsureFormVisible clamps the form to it.
''' </summary>
Module Module_SaveLoad

    Friend EventsAreEnabled As Boolean

    ''' <summary>
    ''' Format provider for numeric values in TabString; if it is Nothing, ToString uses the current
    ''' culture.
    ''' </summary>
    Friend GCI As System.Globalization.CultureInfo
    ''' <summary>
    ''' Union of screen working areas; it is never reset, so it only grows across calls.
    ''' </summary>
    Private SB As Rectangle

    Friend Function AppTitleAndVersion(Optional Title As String = "") As String
        If Title = "" Then
            Title = Replace(My.Application.Info.AssemblyName, "_", " ")
        End If
        Dim VVV() As String
        VVV = Split(My.Application.Info.Version.ToString, ".")
        Return Title & " - V" & VVV(0) & "." & VVV(1)
    End Function

    Friend Sub LimitFormPosition(f As Form)
        ' Maximized or minimized forms are left alone, since their bounds come from the system.
        If f.WindowState <> FormWindowState.Normal Then
            Exit Sub
        End If
        GetMaxScreenBounds()
        EnsureFormVisible(f)
    End Sub

    Private Sub GetMaxScreenBounds()
        For Each S As Screen In Screen.AllScreens
            SB = Rectangle.Union(SB, S.WorkingArea)
        Next
    End Sub

    Private Sub EnsureFormVisible(frm As Form)
        With frm
            .Width = Math.Min(.Width, SB.Width)
            .Height = Math.Min(.Height, SB.Height)
            .Width = Math.Max(.Width, 32)
            .Height = Math.Max(.Height, 24)
            ' Keeps at least 50 px of the left edge inside the right screen edge and 100 px above
            ' the bottom.
            .Left = Math.Min(.Left, SB.Right - 50)
            .Top = Math.Min(.Top, SB.Bottom - 100)
            ' Keeps 150 px visible from the left: with Width 800 and SB.Left 0, Left -1000 becomes
            ' -650.
            .Left = Math.Max(.Left, SB.Left + 150 - .Width)
            .Top = Math.Max(.Top, SB.Top - 10)
        End With
    End Sub

    Friend Function GetFormRectangle(frm As Form) As Drawing.Rectangle
        If frm.WindowState = FormWindowState.Normal Then
            Return frm.Bounds
        Else
            ' For a maximized or minimized form this is the normal-state size, so reloading
            ' restores a usable window.
            Return frm.RestoreBounds
        End If
    End Function

    Private Function TabString(Name As String, Optional Value As Double = Double.NaN, Optional fmt As String = "") As String
        ' Pads values to column 23: "Form1_Top" has 9 characters, so 13 spaces follow "=". Integer
        ' arguments widen to this Double overload.
        Dim I As Integer = Math.Max(0, 22 - Name.Length)
        If Double.IsNaN(Value) Then
            ' With no value given, only the name is written.
            Return Name
        Else
            Return Name & "=" & StrDup(I, " ") & Value.ToString(fmt, GCI)
        End If
    End Function

    Private Function TabString(Name As String, Value As Boolean) As String
        Dim I As Integer = Math.Max(0, 22 - Name.Length)
        Return Name & "=" & StrDup(I, " ") & Value.ToString
    End Function

    Private Function TabString(Name As String, Value As String) As String
        Dim I As Integer = Math.Max(0, 22 - Name.Length)
        Return Name & "=" & StrDup(I, " ") & Value
    End Function

    Private Function Val_Double(l As String) As Double
        ' Val only accepts "." as decimal separator, so commas are turned into dots first.
        Return Val(l.Replace(",", "."))
    End Function

    Private Function Val_Int(l As String) As Integer
        Return CInt(Val(l))
    End Function

    ''' <summary>
    ''' Splits at the first "=": " A = 5" returns "A" and leaves "5" in s; a line with no "="
    ''' becomes the name and s becomes empty.
    ''' </summary>
    Private Function ExtractParamName(ByRef s As String) As String
        Dim II As Integer = InStr(s, "=")
        Dim ParamName As String
        If II > 0 Then
            ParamName = Trim(Left(s, II - 1))
            s = Trim(Mid(s, II + 1))
        Else
            ParamName = Trim(s)
            s = ""
        End If
        Return ParamName
    End Function

    Private Function AssemblyName() As String
        Return System.Reflection.Assembly.GetExecutingAssembly().GetName().Name
    End Function

#Region "Save_INI"

    '##########################################################
    Friend Sub Save_INI()
        ' Same path that Load_INI reads.
        Dim FileName As String = Application.StartupPath & "\" & AssemblyName() & "_INI.txt"
        Dim sw As System.IO.StreamWriter = Nothing
        Try
            sw = System.IO.File.CreateText(FileName)
            sw.WriteLine(" Program Params")
            sw.WriteLine("===========================================")
            Dim Bnds As Drawing.Rectangle = GetFormRectangle(Form1)
            sw.WriteLine(TabString("Form1_Top", Bnds.Top))
            sw.WriteLine(TabString("Form1_Left", Bnds.Left))
            sw.WriteLine(TabString("Form1_Width", Bnds.Width))
            sw.WriteLine(TabString("Form1_Height", Bnds.Height))
            ' Stored as an integer so Load_INI can cast it back to FormWindowState.
            sw.WriteLine(TabString("Form1_WindowState", CInt(Form1.WindowState)))
            sw.WriteLine(TabString("Slot_RouterEnable", Form1.Txt_RouterEnable_Slot.Text))
            sw.WriteLine(TabString("NetKO_Seconds", Form1.Txt_TestNetKO_Seconds.Text))
            sw.WriteLine(TabString("Disable_Seconds", Form1.Txt_RouterDisable_Seconds.Text))
            sw.WriteLine(TabString("WaitRecon_Seconds", Form1.Txt_WaitReconnection_Seconds.Text))
        Catch
        End Try
        ' If CreateText failed, sw is Nothing and Close raises an exception, which this block
        ' swallows.
        Try
            sw.Close()
        Catch
        End Try
    End Sub

#End Region

#Region "Load_INI"

    '##########################################################
    Friend Sub Load_INI()
        ' Any failing line, such as a bad value, is skipped and reading goes on.
        On Error Resume Next
        Dim LineString As String
        Dim FileName As String = Application.StartupPath & "\" & AssemblyName() & "_INI.txt"
        If My.Computer.FileSystem.FileExists(FileName) Then
            Dim sr As System.IO.StreamReader = System.IO.File.OpenText(FileName)
            Do While sr.EndOfStream = False
                LineString = sr.ReadLine
                Select Case ExtractParamName(LineString)
                    Case "Form1_Top"
                        ' LineString now holds only the trimmed value, and Val reads its leading
                        ' number.
                        Form1.Top = CInt(Val(LineString))
                    Case "Form1_Left"
                        Form1.Left = CInt(Val(LineString))
                    Case "Form1_Width"
                        Form1.Width = CInt(Val(LineString))
                    Case "Form1_Height"
                        Form1.Height = CInt(Val(LineString))
                    Case "Form1_WindowState"
                        Form1.WindowState = CType(CInt(Val(LineString)), FormWindowState)
                    Case "Slot_RouterEnable"
                        Form1.Txt_RouterEnable_Slot.Text = LineString
                    Case "NetKO_Seconds"
                        Form1.Txt_TestNetKO_Seconds.Text = LineString
                    Case "Disable_Seconds"
                        Form1.Txt_RouterDisable_Seconds.Text = LineString
                    Case "WaitRecon_Seconds"
                        Form1.Txt_WaitReconnection_Seconds.Text = LineString
                End Select
            Loop
            sr.Close()
        End If
        ' Runs even when no file exists, pulling the form back onto the screens.
        LimitFormPosition(Form1)
    End Sub

#End Region

End Module
