' Handlers for a test form that exercises the custom controls. Load sets the starting selections,
' builds the list view and starts a 50 ms timer, whose ticks rewrite the list view rows. The arrow
' buttons move a label in 4-pixel steps, clamped to a 100-pixel area. Three checkboxes enable or
' disable every other control on their tab page. The save button captures the form as a bitmap,
' asks for a file name, and writes the file as PNG or JPEG. It then opens the file with the
' system's default program.
Imports CustomControlsLib
Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Index 4 is the fifth tab. Each SelectedIndex assignment throws
        ' ArgumentOutOfRangeException if the list holds fewer items than the index needs.
        MyTabControl1.SelectedIndex = 4
        ComboBox_Language.SelectedIndex = 0
        MyComboBox1.SelectedIndex = 0
        MyComboBox2.SelectedIndex = 0
        MyComboBox3.SelectedIndex = 0
        MyComboBox4.SelectedIndex = 0
        MyComboBox5.SelectedIndex = 0
        MyComboBox6.SelectedIndex = 0
        MyComboBox7.SelectedIndex = 0
        MyComboBox8.SelectedIndex = 0
        cmb_Bins.SelectedIndex = 2
        cmb_Sampling.SelectedIndex = 2
        cmb_PulsePolarity.SelectedIndex = 2
        ' Must run before the timer starts, because ListView_Update indexes rows 0 to 12 and their
        ' second column, which only exist once this has run.
        ListView_Init()
        ' 50 ms gives about twenty list refreshes per second.
        Timer1.Interval = 50
        Timer1.Start()
    End Sub
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        ListView_Update()
    End Sub

    Private Sub MyButtonON_ClickButtonArea(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyButtonON.ClickButtonArea
        With MyButtonON
            ' The button's Text doubles as its on/off state, so renaming the captions here breaks
            ' the toggle.
            If .Text = "On" Then
                .ColorFillSolid = Color.Red
                .Text = "Off"
            Else
                .ColorFillSolid = Color.Green
                .Text = "On"
            End If
        End With
    End Sub

    Private Sub MyButtonGDExit_ClickButtonArea(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyButtonGDExit.ClickButtonArea
        Close()
    End Sub

    ''' <summary>
    ''' Handles both events, so each event raised moves the label up by 4 pixels.
    ''' </summary>
    Private Sub MyButtonMoveUp_ClickButtonArea(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyButtonMoveUp.AutoRepeatClick, MyButtonMoveUp.ClickButtonArea
        Dim NewY, minY As Integer
        minY = 0
        NewY = lblMove.Location.Y - 4
        ' Clamps to the top edge: Y = 2 gives -2, which becomes 0.
        If NewY < minY Then NewY = minY
        lblMove.Location = New Size(lblMove.Location.X, NewY)
    End Sub

    Private Sub MyButtonMoveDn_ClickButtonArea(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyButtonMoveDn.AutoRepeatClick, MyButtonMoveDn.ClickButtonArea
        Dim NewY, maxY As Integer
        NewY = lblMove.Location.Y + 4
        ' Keeps the label's bottom inside 100 pixels: with Height 20, maxY is 80, so Y = 78
        ' becomes 82 and is clamped to 80.
        maxY = 100 - lblMove.Height
        If NewY > maxY Then NewY = maxY
        lblMove.Location = New Size(lblMove.Location.X, NewY)
    End Sub
    Private Sub MyButtonMoveRight_ClickButtonArea(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyButtonMoveRight.AutoRepeatClick, MyButtonMoveRight.ClickButtonArea
        Dim NewX, maxX As Integer
        NewX = lblMove.Location.X + 4
        ' Same bound horizontally: with Width 30, maxX is 70.
        maxX = 100 - lblMove.Width
        If NewX > maxX Then NewX = maxX
        lblMove.Location = New Size(NewX, lblMove.Location.Y)
    End Sub
    Private Sub MyButtonMoveLeft_ClickButtonArea(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyButtonMoveLeft.AutoRepeatClick, MyButtonMoveLeft.ClickButtonArea
        Dim NewX, minX As Integer
        minX = 0
        NewX = lblMove.Location.X - 4
        If NewX < minX Then NewX = minX
        lblMove.Location = New Size(NewX, lblMove.Location.Y)
    End Sub
    Private Sub MyButtonMoveCenter_ClickButtonArea(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyButtonMoveCenter.ClickButtonArea
        Dim NewX, NewY As Integer
        ' CInt rounds halves to even: Width 25 gives 37.5, which becomes 38, and Height 23 gives
        ' (92 - 23) / 2 = 34.5, which becomes 34.
        NewX = CInt((100 - lblMove.Width) / 2)
        NewY = CInt((92 - lblMove.Height) / 2)
        lblMove.Location = New Size(NewX, NewY)
    End Sub

    Private Sub chkPanelBack_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPanelBack.CheckedChanged
        For Each cntrl As Control In TabPage2.Controls
            ' The sender is skipped so the checkbox stays enabled and can switch the others back
            ' on. Checked is read through late binding on the Object sender.
            If cntrl IsNot sender Then cntrl.Enabled = sender.Checked
        Next
    End Sub

    Private Sub chkEnabledExamples_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnabledExamples.CheckedChanged
        For Each cntrl As Control In TabPage4.Controls
            If cntrl IsNot sender Then cntrl.Enabled = sender.Checked
        Next
    End Sub

    Private Sub CheckBox_EnableTextBoxes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_EnableTextBoxes.CheckedChanged
        For Each cntrl As Control In TabPage7.Controls
            If cntrl IsNot sender Then cntrl.Enabled = sender.Checked
        Next
    End Sub

    ''' <summary>
    ''' Clear removes columns as well as items, so the three columns and 13 empty rows are rebuilt
    ''' from scratch. Each row gets two empty subitems, so SubItems(1) exists for ListView_Update.
    ''' </summary>
    Friend Sub ListView_Init()
        With MyListView1
            .GridLines = True
            .Header_BackColor1 = Color.FromArgb(255, 255, 200)
            .Header_BackColor2 = Color.FromArgb(200, 200, 200)
            .Header_ForeColor = Color.FromArgb(100, 80, 0)
            .Header_ShadowColor = Color.FromArgb(120, 120, 120)
            .Header_Font = New Font("Tahoma", 10, FontStyle.Regular)
            .Font = New Font("Courier new", 9)
            .View = View.Details
            .SetExtStyle_DoubleBuffering()
            .Clear()
            .Columns.Add("Type", 60, HorizontalAlignment.Left)
            .Columns.Add("Subtype", 90, HorizontalAlignment.Left)
            .Columns.Add("Value", 70, HorizontalAlignment.Right)
            Dim lvi As ListViewItem
            ' 0 To 12 is inclusive, which gives 13 rows. The update loop uses the same bounds and
            ' would throw if this count were smaller.
            For row As Integer = 0 To 12
                lvi = .Items.Add("")
                lvi.SubItems.Add("")
                lvi.SubItems.Add("")
            Next
            .EndUpdate()
        End With
    End Sub

    Friend Sub ListView_Update()
        With MyListView1
            .SetExtStyle_DoubleBuffering()
            ' BeginUpdate and EndUpdate hold back repainting while the 26 text writes happen, so
            ' the list repaints once per tick.
            .BeginUpdate()
            For row As Integer = 0 To 12
                .Items(row).Text = "Line"
                .Items(row).SubItems(1).Text = row.ToString
            Next
            .EndUpdate()
        End With
    End Sub

    Private Sub Button_SaveImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_SaveImage.Click
        SaveImage("TestImage", Me)
    End Sub

    ''' <summary>
    ''' The extension is lower-cased and appended to the name after RemoveExtension. A null image
    ''' exits before any file is touched.
    ''' </summary>
    Sub SaveImage(ByVal img As Image, ByVal filename As String, ByVal extension As String, ByVal Quality As Integer)
        extension = LCase(extension)
        filename = RemoveExtension(filename)
        filename = filename & "." & extension
        If img Is Nothing = True Then : Exit Sub

        End If
        Dim enc As Imaging.ImageCodecInfo()
        Dim encoder As System.Drawing.Imaging.Encoder
        Dim encParams As System.Drawing.Imaging.EncoderParameters
        Dim encParam As System.Drawing.Imaging.EncoderParameter
        Try
            ' Any existing file of that name is deleted first, so saving replaces it.
            File_Kill(filename)
            If extension = "jpg" Then
                enc = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
                encoder = Imaging.Encoder.Quality
                encParams = New Imaging.EncoderParameters(1)
                ' The Quality encoder parameter takes a Long value, hence CLng. The image is saved
                ' with the second entry of the encoder list.
                encParam = New Imaging.EncoderParameter(encoder, CLng(100))
                encParams.Param(0) = encParam
                img.Save(filename, enc(1), encParams)
            Else
                ' Extensions other than "jpg" are mapped through ImageFormatFromFileExtension.
                img.Save(filename, ImageFormatFromFileExtension(extension))
            End If
            ' The saved file is opened with the desktop's default program for its type; on Unix
            ' through xdg-open, since Mono hands only executables to the shell.
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                System.Diagnostics.Process.Start("xdg-open", """" & filename & """")
            Else
                System.Diagnostics.Process.Start(filename)
            End If
        Catch
            MsgBox("Image save error", MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Unrecognised extensions fall back to JPEG. For example, "webp" returns Jpeg, while the file
    ''' keeps its .webp name.
    ''' </summary>
    Private Function ImageFormatFromFileExtension(ByVal extension As String) As Imaging.ImageFormat
        Select Case LCase(extension)
            Case "jpg" : Return Imaging.ImageFormat.Jpeg
            Case "png" : Return Imaging.ImageFormat.Png
            Case "tiff" : Return Imaging.ImageFormat.Tiff
            Case "exif" : Return Imaging.ImageFormat.Exif
            Case "emf" : Return Imaging.ImageFormat.Emf
            Case "wmf" : Return Imaging.ImageFormat.Wmf
            Case "gif" : Return Imaging.ImageFormat.Gif
            Case "bmp" : Return Imaging.ImageFormat.Bmp
            Case Else : Return Imaging.ImageFormat.Jpeg
        End Select
    End Function

    Friend Sub File_Kill(ByVal filename As String)
        ' Nothing happens when the file is absent.
        If My.Computer.FileSystem.FileExists(filename) Then
            ' DeletePermanently skips the Recycle Bin. The cancel option is given, as Mono's overload without it throws for a file.
            My.Computer.FileSystem.DeleteFile(filename, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently, Microsoft.VisualBasic.FileIO.UICancelOption.ThrowException)
        End If
    End Sub

    Friend Sub SaveImage(ByVal Prefix As String, ByVal cnt As Control)
        ' The image is captured before the dialog opens, so the dialog cannot appear in it.
        Dim img As Image = GetImage(cnt)
        Dim sfd As New SaveFileDialog()
        sfd.Filter = "Portable network graphics (*.png)|*.png|JPEG image (*.jpg)|*.jpg"
        sfd.FileName = Prefix
        If sfd.ShowDialog = DialogResult.OK Then
            ' FilterIndex counts from 1, so 2 is the JPEG entry. Any other choice saves as PNG.
            SaveImage(img, sfd.FileName, If(sfd.FilterIndex = 2, "jpg", "png"), 100)
        End If
        sfd.Dispose()
        ' The bitmap is disposed whether or not the user confirmed the dialog.
        img.Dispose()
    End Sub

    ''' <summary>
    ''' Returns a new bitmap the size of the control. The caller owns it and must dispose it.
    ''' </summary>
    Friend Function GetImage(ByVal cnt As Control) As Bitmap
        Dim sz As Size = cnt.Size
        Dim img As New Bitmap(sz.Width, sz.Height)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' Mono's DrawToBitmap paints the form without its controls, so the screen is copied.
            Using g As Graphics = Graphics.FromImage(img)
                ' A form's Location is its screen position, so the copy covers the form's outer
                ' bounds as they currently appear on screen.
                g.CopyFromScreen(cnt.Location, Point.Empty, sz)
            End Using
        Else
            ' DrawToBitmap renders the control and its children into the bitmap from its top-left
            ' corner.
            cnt.DrawToBitmap(img, New Rectangle(0, 0, sz.Width, sz.Height))
        End If
        Return img
    End Function

    Private Sub cmb_PulsePolarity_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_PulsePolarity.DropDown
        ' Sets the item height each time the list drops down.
        cmb_PulsePolarity.ItemHeight = 16
    End Sub
End Class
