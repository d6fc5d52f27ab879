''' <summary>
''' Keeps the window position and the filter values in a text file beside the program, one "name =
''' value" line per item.
''' </summary>
Module Module_SaveLoad

    Friend Function AppTitleAndVersion(Optional Title As String = "") As String
        If Title = "" Then
            Title = Replace(My.Application.Info.AssemblyName, "_", " ")
        End If
        Dim VVV() As String
        VVV = Split(My.Application.Info.Version.ToString, ".")
        Return Title & " - V" & VVV(0) & "." & VVV(1)
    End Function

    Private Function TabString(Name As String, Value As String) As String
        ' Pads names shorter than 22 characters so every value starts in the same column. For
        ' example, "LowPass" (7) gets 15 spaces after "=". Longer names get none.
        Dim I As Integer = Math.Max(0, 22 - Name.Length)
        Return Name & "=" & StrDup(I, " ") & Value
    End Function

    ''' <summary>
    ''' Only the first "=" splits the line, and s is changed in place to the trimmed value. "LowPass
    ''' =  12" gives "LowPass" and leaves s as "12". A line with no "=", such as the header, becomes
    ''' all name and leaves s empty.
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

    Private Function IniFileName() As String
        Return Application.StartupPath & "\" & System.Reflection.Assembly.GetExecutingAssembly().GetName().Name & "_INI.txt"
    End Function

    Friend Sub Save_INI()
        Dim sw As System.IO.StreamWriter = Nothing
        Try
            ' CreateText replaces any earlier file, so each save rewrites every entry.
            sw = System.IO.File.CreateText(IniFileName)
            sw.WriteLine(" Program Params")
            sw.WriteLine("===========================================")
            ' The normal-state bounds are kept also when the form is minimized or maximized.
            Dim Bnds As Drawing.Rectangle = If(Form1.WindowState = FormWindowState.Normal, Form1.Bounds, Form1.RestoreBounds)
            sw.WriteLine(TabString("Form1_Top", Bnds.Top.ToString))
            sw.WriteLine(TabString("Form1_Left", Bnds.Left.ToString))
            sw.WriteLine(TabString("Form1_Width", Bnds.Width.ToString))
            sw.WriteLine(TabString("Form1_Height", Bnds.Height.ToString))
            ' The enum is stored as its number: 0 Normal, 1 Minimized, 2 Maximized.
            sw.WriteLine(TabString("Form1_WindowState", CInt(Form1.WindowState).ToString))
            sw.WriteLine(TabString("LowPass", Form1.txt_LowPass.Text))
            sw.WriteLine(TabString("HiPass", Form1.txt_HiPass.Text))
            sw.WriteLine(TabString("NumLines", Form1.cmb_NumLines.Text))
            sw.WriteLine(TabString("SampleFreq", Form1.txt_SampleFreq.Text))
        Catch
        End Try
        ' Runs even after a failed write. If CreateText itself failed, sw is Nothing, and the
        ' resulting exception is swallowed here.
        Try
            sw.Close()
        Catch
        End Try
    End Sub

    Friend Sub Load_INI()
        ' A line that fails is skipped and loading goes on. Unknown names are ignored.
        On Error Resume Next
        Dim LineString As String
        If My.Computer.FileSystem.FileExists(IniFileName) Then
            Dim sr As System.IO.StreamReader = System.IO.File.OpenText(IniFileName)
            Do While sr.EndOfStream = False
                LineString = sr.ReadLine
                Select Case ExtractParamName(LineString)
                    ' Val reads only the leading number. "120px" gives 120 and text with no number
                    ' gives 0, so a damaged line still sets a value.
                    Case "Form1_Top" : Form1.Top = CInt(Val(LineString))
                    Case "Form1_Left" : Form1.Left = CInt(Val(LineString))
                    Case "Form1_Width" : Form1.Width = CInt(Val(LineString))
                    Case "Form1_Height" : Form1.Height = CInt(Val(LineString))
                    ' Entries apply in file order, so the bounds are already set when the state is
                    ' restored.
                    Case "Form1_WindowState" : Form1.WindowState = CType(CInt(Val(LineString)), FormWindowState)
                    Case "LowPass" : Form1.txt_LowPass.Text = LineString
                    Case "HiPass" : Form1.txt_HiPass.Text = LineString
                    Case "NumLines" : Form1.cmb_NumLines.Text = LineString
                    Case "SampleFreq" : Form1.txt_SampleFreq.Text = LineString
                End Select
            Loop
            sr.Close()
        End If
    End Sub

End Module
