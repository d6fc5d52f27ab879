''' <summary>
''' Saves and restores the positions of Form1 and Form2 in a padded "Name=value" text file named
''' after the assembly, and reads and writes the shared Comuni array as comma-separated lines in
''' ComuniItaliani.txt, both beside the executable. Save_INI writes lines through TabString.
''' Load_INI splits each line with ExtractParamName, reads the number with Val, then passes both
''' forms to Funzioni.LimitFormPosition. EventsAreEnabled stays False throughout Load_INI and
''' becomes True only at its end. SalvaFile_ComuniItaliani writes coordinates in invariant culture
''' so that LeggiFile_ComuniItaliani can read them back with Val.
''' </summary>
Module Module_SaveLoad
#Region "Define Comuni"
    ' ------------------------------------------------------------------------------------
    ' Definisce i dati del comune; i comuni saranno letti 
    ' da ComuniItaliani.txt
    '
    ' ------------------------------------------------------------------------------------
    Friend Structure Comune
        Public Nome As String       ' Nome della città
        Public Provincia As String
        Public Regione As String
        Public Lat As Single
        Public Lon As Single
        Public Superfice As Integer   ' in Ettari
        Public Abitanti As Integer
    End Structure
    ''' <summary>
    ''' Starts empty, so Length is 0 and saving before any load writes only the header lines.
    ''' </summary>
    Friend Comuni() As Comune = {}
#End Region
#Region "Save/Read INI"
    ' ------------------------------------------------------------------------------------
    Friend EventsAreEnabled As Boolean = False
    ' ------------------------------------------------------------------------------------
    Private Function TabString(ByVal Name As String, Optional ByVal Value As Double = Double.NaN, Optional ByVal fmt As String = "") As String
        ' Pads the value to a column: "Form1_Top" has 9 characters, so 13 spaces follow "=". Names
        ' of 22 or more characters get no padding.
        Dim n As Integer = Math.Max(0, 22 - Name.Length)
        ' With the NaN default, only the bare name is written, with no "=".
        If Double.IsNaN(Value) Then Return Name
        Return Name & "=" & StrDup(n, " ") & Value.ToString(fmt)
    End Function
    Private Function TabString(ByVal Name As String, ByVal Value As Boolean) As String
        Dim n As Integer = Math.Max(0, 22 - Name.Length)
        Return Name & "=" & StrDup(n, " ") & Value.ToString
    End Function
    Private Function TabString(ByVal Name As String, ByVal Value As String) As String
        Dim n As Integer = Math.Max(0, 22 - Name.Length)
        Return Name & "=" & StrDup(n, " ") & Value
    End Function
    ' -----------------------------------------------
    Private Function Val_Double(ByVal l As String) As Double
        ' Val accepts only "." as the decimal separator, so "12,5" becomes "12.5" and yields 12.5.
        Val_Double = Val(Replace(l, ",", "."))
    End Function
    ' -----------------------------------------------
    Private Function ExtractParamName(ByRef s As String) As String
        ' Splits at the first "=": for "Form1_Top=   120" it returns "Form1_Top" and leaves "120"
        ' in s. A line without "=" becomes the whole name and s is emptied, so title lines match
        ' no Case.
        Dim k As Integer = InStr(s, "=")
        If k > 0 Then
            ExtractParamName = Trim(Left(s, k - 1))
            s = Trim(Mid(s, k + 1))
        Else
            ExtractParamName = Trim(s)
            s = ""
        End If
    End Function
    ' -----------------------------------------------
    Private Function AssemblyName() As String
        AssemblyName = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name
    End Function
    ' -----------------------------------------------
    Friend Sub Save_INI()
        ' Building the name from the assembly gives each program its own settings file in the
        ' startup folder.
        Dim path As String = Application.StartupPath & "\" & AssemblyName() & "_ProgramIni.txt"
        Dim Fp As System.IO.StreamWriter = System.IO.File.CreateText(path)
        Fp.WriteLine(" Program Params")
        Fp.WriteLine("===========================================")

        Dim rct As Rectangle
        rct = Funzioni.GetFormRectangle(Form1)
        Fp.WriteLine(TabString("Form1_Top", rct.Top))
        Fp.WriteLine(TabString("Form1_Left", rct.Left))
        Fp.WriteLine(TabString("Form1_Width", rct.Width))
        Fp.WriteLine(TabString("Form1_Height", rct.Height))
        ' Only Top and Left are stored for Form2; its size is not saved.
        rct = Funzioni.GetFormRectangle(Form2)
        Fp.WriteLine(TabString("Form2_Top", rct.Top))
        Fp.WriteLine(TabString("Form2_Left", rct.Left))

        Fp.Close()
    End Sub
    ' -----------------------------------------------
    Friend Sub Load_INI()
        ' Stays False while the forms are moved below and is set True only after the limit calls.
        EventsAreEnabled = False
        Dim path As String = Application.StartupPath & "\" & AssemblyName() & "_ProgramIni.txt"
        If My.Computer.FileSystem.FileExists(path) Then
            Dim Fp As System.IO.StreamReader = System.IO.File.OpenText(path)
            Dim v As String
            While Not Fp.EndOfStream
                v = Fp.ReadLine
                ' Unknown names are ignored, and if the file is missing the forms keep their
                ' current positions.
                Select Case ExtractParamName(v)
                    Case "Form1_Top" : Form1.Top = CInt(Val(v))
                    Case "Form1_Left" : Form1.Left = CInt(Val(v))
                    Case "Form1_Width" : Form1.Width = CInt(Val(v))
                    Case "Form1_Height" : Form1.Height = CInt(Val(v))
                    Case "Form2_Top" : Form2.Top = CInt(Val(v))
                    Case "Form2_Left" : Form2.Left = CInt(Val(v))

                End Select
            End While
            Fp.Close()
        End If

        ' Runs even when no settings file exists.
        Funzioni.LimitFormPosition(Form1)
        Funzioni.LimitFormPosition(Form2)
        EventsAreEnabled = True
    End Sub
    ' -----------------------------------------------
    Friend Sub SalvaFile_ComuniItaliani()
        ' Salva il file dei comuni
        Dim cult As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
        ' Invariant culture writes Lat and Lon with ".", which Val in the loader reads correctly.
        Dim path As String = Application.StartupPath & "\" & "ComuniItaliani.txt"
        Dim Fp As System.IO.StreamWriter = System.IO.File.CreateText(path)

        Fp.WriteLine("")
        ' This header has no commas, so on reading it splits into one field and is skipped, as are
        ' the blank and dashed lines.
        Fp.WriteLine("Nome Provincia Regione Latitudine Longitudine Superfice Abitanti")
        Fp.WriteLine("-----------------------------------------------------------------------------")
        For i As Integer = 0 To Comuni.Length - 1
            Fp.WriteLine(Comuni(i).Nome & ", " & Comuni(i).Provincia & ", " & Comuni(i).Regione & ", " & _
                          Comuni(i).Lat.ToString(cult) & ", " & Comuni(i).Lon.ToString(cult) & ", " & _
                          Comuni(i).Superfice.ToString & ", " & Comuni(i).Abitanti.ToString)
        Next
        Fp.WriteLine("")

        Fp.Close()
    End Sub

    ' -----------------------------------------------
    Friend Sub LeggiFile_ComuniItaliani()

        Dim idx As Integer = 0
        ' Preallocates indexes 0 to 10000; the array is cut to the count actually read at the end.
        ReDim Comuni(10000)

        ' File dei comuni italiani
        Dim path As String = Application.StartupPath & "\" & "ComuniItaliani.txt"
        If My.Computer.FileSystem.FileExists(path) Then
            Dim Fp As System.IO.StreamReader = System.IO.File.OpenText(path)
            Dim l As String, w() As String
            While Not Fp.EndOfStream
                ' Every line is upper-cased, so names, provinces and regions are stored in
                ' capitals.
                l = UCase(Fp.ReadLine())
                w = Split(l, ",")
                ' Only lines with exactly seven comma fields and a non-empty first field become
                ' entries.
                If w.Length = 7 AndAlso w(0) <> "" Then
                    With Comuni(idx)
                        .Nome = w(0).Trim
                        .Provincia = w(1).Trim
                        .Regione = w(2).Trim
                        ' Val reads the leading number, e.g. "45.07" gives 45.07, and returns 0
                        ' when no digits lead.
                        .Lat = CSng(Val(w(3).Trim))
                        .Lon = CSng(Val(w(4).Trim))
                        .Superfice = CInt(Val(w(5).Trim))
                        .Abitanti = CInt(Val(w(6).Trim))
                    End With
                    idx += 1
                End If
            End While
            Fp.Close()
        End If
        ' With no valid rows or no file, idx is 0 and ReDim to -1 leaves an empty array.
        ReDim Preserve Comuni(idx - 1)
    End Sub
#End Region

End Module
