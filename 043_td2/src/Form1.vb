' Drives a three-step wizard that converts up to three WAV files to MP3 by running Lame.exe. Load
' builds every control in code and hides it. Timer1 plays an intro animation painted on the form,
' then Timer2 fades in the background panel and header before showing step 1. Step 1 picks and
' toggles the three file slots, step 2 checks them and collects the output name, folder and
' preset, and step 3 lists the files and starts conversion. The steps share one screen area and
' are switched by visibility, which the Previous and Next handlers read to tell which step is
' shown. The inclusion flags, numfiles and preset carry the choices from step to step into
' convertbtnclick.
Imports System.Math
Imports System.Drawing.Drawing2D


Public Class Form1

    ''' <summary>
    ''' The notes' opacity as a percentage; Form1_Paint scales it to an alpha of 0 to 255, so 100
    ''' gives 255 and 50 gives 50*255\100 = 127.
    ''' </summary>
    Dim a As Integer = 100
    ''' <summary>
    ''' The words' alpha, used directly; it is set back to 255 when the intro ends.
    ''' </summary>
    Dim b As Integer = 255
    ''' <summary>
    ''' Alpha of the white cover that pnPaint and mainbtnPaint draw; Timer2 lowers it by 5 from 255,
    ''' so the panel and header fade in over 51 ticks.
    ''' </summary>
    Dim m As Integer = 255


    ''' <summary>
    ''' These are rebuilt from r1 to r4 at each form paint, even after the intro stops. Timer1
    ''' compares rc2 and rc4, so it sees the positions from the last paint rather than from its own
    ''' update.
    ''' </summary>
    Dim rc1 As Rectangle
    Dim rc2 As Rectangle
    Dim rc3 As Rectangle
    Dim rc4 As Rectangle
    ''' <summary>
    ''' r1 is an Integer, so r1 += 1.5 rounds halves to the nearest even number: -28 becomes -26.5,
    ''' stored as -26, then -24.5, stored as -24. The first note therefore moves 2 pixels per tick.
    ''' </summary>
    Dim r1 As Integer = -28
    Dim r2 As Integer = -300
    ''' <summary>
    ''' r3 is a Double, so its 2.8-pixel steps accumulate without rounding; Form1_Paint converts it
    ''' with CInt only when building rc3.
    ''' </summary>
    Dim r3 As Double = 400
    Dim r4 As Integer = 600

    ''' <summary>
    ''' Background panel with a picture, hidden until the intro finishes; its position is never set,
    ''' so it sits at the form's top-left.
    ''' </summary>
    Dim pn As New PictureBox
    ''' <summary>
    ''' Header image whose picture names the current step: sfil, sfil2 or sfil3.
    ''' </summary>
    Dim mainbtn As New PictureBox
    Dim sfilebtn As New PictureBox
    Dim spropertiesbtn As New PictureBox
    Dim ssettingsbtn As New PictureBox
    Dim sconvertbtn As New PictureBox
    Dim filetxtbox1 As New TextBox
    Dim filetxtbtn1 As New PictureBox
    Dim Lblfilename As New Label
    Dim fileremovebtn1 As New PictureBox
    Dim filetxtbox2 As New TextBox
    Dim filetxtbtn2 As New PictureBox
    Dim fileremovebtn2 As New PictureBox
    Dim filetxtbox3 As New TextBox
    Dim filetxtbtn3 As New PictureBox
    Dim fileremovebtn3 As New PictureBox
    Dim previousbtn As New PictureBox
    Dim f1btn As New PictureBox
    Dim f2btn As New PictureBox
    Dim f3btn As New PictureBox
    Dim nextbtn As New PictureBox
    ''' <summary>
    ''' Step 2's controls, the destination name and folder plus the three preset choices, placed in
    ''' the same area as step 1's file rows.
    ''' </summary>
    Dim destgroupbox As New GroupBox
    Dim presetgroupbox As New GroupBox
    Dim nlabl As New Label
    Dim dlabl As New Label
    Dim destname As New TextBox
    Dim destfolder As New TextBox
    Dim dbtn As New Button
    Dim rhigh As New RadioButton
    Dim rmedium As New RadioButton
    Dim rlow As New RadioButton
    ''' <summary>
    ''' Step 3's summary. lT is the heading and is later reused as the conversion status line; l1 to
    ''' l3 list the included files in order.
    ''' </summary>
    Dim lT As New Label
    Dim l1 As New Label
    Dim l2 As New Label
    Dim l3 As New Label
    Dim convertbtn As New PictureBox
    ''' <summary>
    ''' Whether each of the three slots takes part in checking, the summary and conversion; the
    ''' small button beside each row toggles it.
    ''' </summary>
    Dim file1included As Boolean
    Dim file2included As Boolean
    Dim file3included As Boolean
    ''' <summary>
    ''' Preset option text inserted into the Lame.exe arguments; it ends in a space because the
    ''' quoted input path is appended straight after it.
    ''' </summary>
    Dim preset As String
    ''' <summary>
    ''' Count of included slots, kept as text and converted by VB when compared or changed. A value
    ''' of 1 selects the single-file naming in convertbtnclick, and more than 1 selects the per-file
    ''' naming.
    ''' </summary>
    Dim numfiles As String
    ''' <summary>
    ''' Number of conversions started, shown as 'Converting 2 of 3 files' in the multi-file case.
    ''' </summary>
    Dim currfile As String
    ''' <summary>
    ''' Overwritten with each line read from Lame.exe's error stream, so it holds only the latest
    ''' line.
    ''' </summary>
    Dim lameoutput As String
    ''' <summary>
    ''' Loading picture shown over the header area while a conversion runs.
    ''' </summary>
    Dim cimg As New System.Windows.Forms.PictureBox


    Public Sub New()
        InitializeComponent()
        ' Attached here so the intro is drawn from the form's first paint; Timer1, started in
        ' Load, drives what it draws.
        AddHandler Me.Paint, AddressOf Form1_Paint
    End Sub


    ''' <summary>
    ''' Builds every control in code at fixed coordinates and leaves all of them hidden; Timer2_Tick
    ''' reveals step 1 once the intro and fade are over.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts at 1 because only slot 1 is included by default. currfile counts from 0 and is
        ' raised before each multi-file conversion.
        numfiles = 1
        currfile = 0
        ' Starts the intro; each tick moves the shapes and repaints the form.
        Timer1.Enabled = True

        'pn 
        pn.Width = 290
        pn.Height = 400
        Me.Controls.Add(pn)
        AddHandler pn.Paint, AddressOf pnPaint
        pn.Visible = False


        ' mainbtn
        mainbtn.Width = 300
        mainbtn.Height = 50
        mainbtn.Top = 15
        mainbtn.Left = 300
        mainbtn.BackColor = Color.Transparent
        ' sfil is the step 1 header; f1btnClick, f2btnClick and f3btnClick swap it.
        mainbtn.Image = My.Resources.sfil
        mainbtn.SizeMode = PictureBoxSizeMode.StretchImage
        Me.Controls.Add(mainbtn)
        AddHandler mainbtn.Paint, AddressOf mainbtnPaint
        mainbtn.Visible = False

        '''''''''textbox and browsebtn1
        'textbox 1
        filetxtbox1.Left = 320
        filetxtbox1.Top = 80
        filetxtbox1.Width = 170
        Me.Controls.Add(filetxtbox1)
        filetxtbox1.Visible = False
        'browse1
        filetxtbtn1.Left = 490
        filetxtbtn1.Height = 30
        filetxtbtn1.Top = 75
        filetxtbtn1.Width = 80
        filetxtbtn1.Image = My.Resources.pbrowse
        filetxtbtn1.SizeMode = PictureBoxSizeMode.StretchImage
        Me.Controls.Add(filetxtbtn1)
        filetxtbtn1.Visible = False
        ' Hover and click only swap the button picture, and a click also opens the shared file
        ' dialog.
        AddHandler filetxtbtn1.MouseEnter, AddressOf filetxtbtn1MouseEnter
        AddHandler filetxtbtn1.MouseLeave, AddressOf filetxtbtn1MouseLeave
        AddHandler filetxtbtn1.Click, AddressOf filetxtbtn1Click
        'remove1 
        fileremovebtn1.Left = 570
        fileremovebtn1.Height = 15
        fileremovebtn1.Top = 82
        fileremovebtn1.Width = 15
        ' premovedefault marks an included slot; clicking this icon excludes the slot and shows
        ' padd instead.
        fileremovebtn1.Image = My.Resources.premovedefault
        fileremovebtn1.SizeMode = PictureBoxSizeMode.StretchImage
        Me.Controls.Add(fileremovebtn1)
        fileremovebtn1.Visible = False
        AddHandler fileremovebtn1.Click, AddressOf fileremovebtn1click
        file1included = True
        '''''''''''''''''''''''''''''''''''''''''



        '''''''''textbox and browsebtn2
        'textbox 2
        filetxtbox2.Left = 320
        filetxtbox2.Top = 120
        filetxtbox2.Width = 170
        Me.Controls.Add(filetxtbox2)
        filetxtbox2.Visible = False
        ' Slot 2 starts excluded, so its box and browse button stay disabled until
        ' fileremovebtn2click includes it.
        filetxtbox2.Enabled = False

        'browse2
        filetxtbtn2.Left = 490
        filetxtbtn2.Height = 30
        filetxtbtn2.Top = 115
        filetxtbtn2.Width = 80
        ' Excluded slots show pbrowsedisable; including the slot swaps in pbrowse.
        filetxtbtn2.Image = My.Resources.pbrowsedisable
        filetxtbtn2.SizeMode = PictureBoxSizeMode.StretchImage
        Me.Controls.Add(filetxtbtn2)
        filetxtbtn2.Visible = False
        filetxtbtn2.Enabled = False
        AddHandler filetxtbtn2.MouseEnter, AddressOf filetxtbtn2MouseEnter
        AddHandler filetxtbtn2.MouseLeave, AddressOf filetxtbtn2MouseLeave
        AddHandler filetxtbtn2.Click, AddressOf filetxtbtn2Click
        'remove2 
        fileremovebtn2.Left = 570
        fileremovebtn2.Height = 15
        fileremovebtn2.Top = 122
        fileremovebtn2.Width = 15
        fileremovebtn2.Image = My.Resources.padd
        fileremovebtn2.SizeMode = PictureBoxSizeMode.StretchImage
        Me.Controls.Add(fileremovebtn2)
        fileremovebtn2.Visible = False
        AddHandler fileremovebtn2.Click, AddressOf fileremovebtn2click
        file2included = False
        '''''''''''''''''''''''''''''''''''''''''

        '''''''''textbox and browsebtn3
        'textbox 3
        filetxtbox3.Left = 320
        filetxtbox3.Top = 160
        filetxtbox3.Width = 170
        Me.Controls.Add(filetxtbox3)
        filetxtbox3.Visible = False
        filetxtbox3.Enabled = False


        'browse3
        filetxtbtn3.Left = 490
        filetxtbtn3.Height = 30
        filetxtbtn3.Top = 155
        filetxtbtn3.Width = 80
        filetxtbtn3.Image = My.Resources.pbrowsedisable
        filetxtbtn3.SizeMode = PictureBoxSizeMode.StretchImage
        Me.Controls.Add(filetxtbtn3)
        filetxtbtn3.Visible = False
        filetxtbtn3.Enabled = False
        AddHandler filetxtbtn3.MouseEnter, AddressOf filetxtbtn3MouseEnter
        AddHandler filetxtbtn3.MouseLeave, AddressOf filetxtbtn3MouseLeave
        AddHandler filetxtbtn3.Click, AddressOf filetxtbtn3Click
        'remove3 
        fileremovebtn3.Left = 570
        fileremovebtn3.Height = 15
        fileremovebtn3.Top = 162
        fileremovebtn3.Width = 15
        fileremovebtn3.Image = My.Resources.padd
        fileremovebtn3.SizeMode = PictureBoxSizeMode.StretchImage
        Me.Controls.Add(fileremovebtn3)
        fileremovebtn3.Visible = False
        AddHandler fileremovebtn3.Click, AddressOf fileremovebtn3click
        file3included = False
        '''''''''''''''''''''''''''''''''''''''''

        'previous btn
        previousbtn.Image = My.Resources.pprevious
        previousbtn.SizeMode = PictureBoxSizeMode.StretchImage
        ' Navigation row; the three step buttons sit between Previous and Next at the same height.
        previousbtn.Top = 280
        previousbtn.Left = 345
        previousbtn.Width = 25
        previousbtn.Height = 30
        Me.Controls.Add(previousbtn)
        previousbtn.Visible = False
        AddHandler previousbtn.Click, AddressOf previousbtnClick

        'f1btn 
        f1btn.Image = My.Resources.pf1select
        ' f1btn starts with its selected picture because step 1 is the first step shown.
        f1btn.SizeMode = PictureBoxSizeMode.StretchImage
        f1btn.Top = 280
        f1btn.Left = 373
        f1btn.Width = 33
        f1btn.Height = 33
        Me.Controls.Add(f1btn)
        f1btn.Visible = False
        AddHandler f1btn.Click, AddressOf f1btnClick


        'f2btn 
        f2btn.Image = My.Resources.pf2
        f2btn.SizeMode = PictureBoxSizeMode.StretchImage
        f2btn.Top = 280
        f2btn.Left = 409
        f2btn.Width = 33
        f2btn.Height = 33
        Me.Controls.Add(f2btn)
        f2btn.Visible = False
        AddHandler f2btn.Click, AddressOf f2btnClick

        'f3btn 
        f3btn.Image = My.Resources.pf3
        f3btn.SizeMode = PictureBoxSizeMode.StretchImage
        f3btn.Top = 280
        f3btn.Left = 445
        f3btn.Width = 33
        f3btn.Height = 33
        Me.Controls.Add(f3btn)
        f3btn.Visible = False
        AddHandler f3btn.Click, AddressOf f3btnClick

        'next btn
        nextbtn.Image = My.Resources.pnext
        nextbtn.SizeMode = PictureBoxSizeMode.StretchImage
        nextbtn.Top = 280
        nextbtn.Left = 475
        nextbtn.Width = 25
        nextbtn.Height = 30
        Me.Controls.Add(nextbtn)
        nextbtn.Visible = False
        AddHandler nextbtn.Click, AddressOf nextbtnClick


        'destgroupbox
        destgroupbox.Left = 320
        ' Same top as filetxtbox1, so step 2 takes the space of step 1's rows; the step handlers
        ' show only one of them at a time.
        destgroupbox.Top = 80
        destgroupbox.Width = 250
        destgroupbox.Height = 100
        destgroupbox.Text = "Destination"
        destgroupbox.Visible = False
        Me.Controls.Add(destgroupbox)


        'name label
        nlabl.Text = "Name"
        nlabl.Left = 10
        nlabl.Width = 40
        nlabl.Top = 25
        nlabl.ForeColor = Color.DarkSlateGray
        destgroupbox.Controls.Add(nlabl)
        'name box1
        destname.Top = 25
        destname.Left = 53
        destname.Width = 150
        destgroupbox.Controls.Add(destname)

        'folder label
        dlabl.Text = "Folder"
        dlabl.Left = 10
        dlabl.Top = 60
        dlabl.Width = 40
        dlabl.ForeColor = Color.DarkSlateGray
        destgroupbox.Controls.Add(dlabl)
        'foldername box1
        destfolder.Top = 60
        destfolder.Left = 53
        destfolder.Width = 150
        destgroupbox.Controls.Add(destfolder)
        'dbtn
        dbtn.Top = 60
        dbtn.Left = 205
        dbtn.Width = 25
        dbtn.Height = 20
        dbtn.Text = "..."
        Dim dbtnfont As New Font("Arial", 9)
        dbtn.Font = dbtnfont
        destgroupbox.Controls.Add(dbtn)
        AddHandler dbtn.Click, AddressOf dbtnclick

        'presetsgroupbox
        presetgroupbox.Left = 320
        presetgroupbox.Top = 190
        presetgroupbox.Width = 250
        presetgroupbox.Height = 70
        presetgroupbox.Text = "Presets"
        presetgroupbox.Visible = False
        Me.Controls.Add(presetgroupbox)

        'high
        rhigh.Top = 25
        ' The three radio buttons share presetgroupbox, so checking one clears the others.
        rhigh.Left = 30
        rhigh.Text = "High"
        rhigh.Width = 55
        rhigh.ForeColor = Color.DarkSlateGray
        presetgroupbox.Controls.Add(rhigh)
        AddHandler rhigh.CheckedChanged, AddressOf rhighcheckchanged
        'medium
        rmedium.Top = 25
        rmedium.Left = 90
        rmedium.Text = "Medium"
        rmedium.Width = 70
        rmedium.ForeColor = Color.DarkSlateGray
        presetgroupbox.Controls.Add(rmedium)
        AddHandler rmedium.CheckedChanged, AddressOf rmediumcheckchanged
        ' Checked once its handler is attached, so the default Medium also sets the preset.
        rmedium.Checked = True
        'low
        rlow.Top = 25
        rlow.Left = 165
        rlow.Text = "Low"
        rlow.Width = 70
        rlow.ForeColor = Color.DarkSlateGray
        presetgroupbox.Controls.Add(rlow)
        AddHandler rlow.CheckedChanged, AddressOf rlowcheckchanged


        'lT
        lT.Text = "You have selected the following files" + vbNewLine + " to be converted to mp3: "
        lT.Left = 320
        lT.ForeColor = Color.Gray
        lT.AutoSize = True
        lT.Top = 80
        lT.Visible = False
        Me.Controls.Add(lT)

        'l1
        l1.Text = "test1"
        l1.Left = 320
        l1.ForeColor = Color.Gray
        l1.AutoSize = True
        l1.Top = 120
        l1.Visible = False
        Me.Controls.Add(l1)
        'l2
        l2.Text = "test2"
        l2.Left = 320
        l2.ForeColor = Color.Gray
        l2.AutoSize = True
        l2.Top = 140
        l2.Visible = False
        Me.Controls.Add(l2)
        'l3
        l3.Text = "test3"
        l3.Left = 320
        l3.ForeColor = Color.Gray
        l3.AutoSize = True
        l3.Top = 160
        l3.Visible = False
        Me.Controls.Add(l3)

        'convertbtn
        convertbtn.Top = 200
        convertbtn.Left = 380
        convertbtn.Width = 100
        convertbtn.Height = 41
        convertbtn.SizeMode = PictureBoxSizeMode.StretchImage
        convertbtn.Image = My.Resources.pconvert
        convertbtn.Visible = False
        Me.Controls.Add(convertbtn)
        AddHandler convertbtn.Click, AddressOf convertbtnclick


        'cimg 
        cimg.Left = 300
        cimg.Top = 35
        cimg.Width = 300
        cimg.Height = 300
        cimg.SizeMode = PictureBoxSizeMode.StretchImage
        cimg.Image = My.Resources.loading
        cimg.Visible = False
        Me.Controls.Add(cimg)

    End Sub


    ''''FOLDER BROWSER DIALOG
    Private Sub dbtnclick(ByVal s As Object, ByVal e As System.EventArgs)
        ' Only an OK result changes the folder field; cancelling keeps the current text.
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            destfolder.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub


    ''''CONVERT BUTTON
    Private Sub convertbtnclick(ByVal s As Object, ByVal e As System.EventArgs)

        ' Hides navigation so the step buttons cannot switch steps during conversion.
        previousbtn.Visible = False
        nextbtn.Visible = False
        f1btn.Visible = False
        f2btn.Visible = False
        f3btn.Visible = False

        ' A smaller font so the status messages fit on one 25-pixel line as wide as cimg.
        Dim infolbl As Font = New Font("Arial Rounded MT Bold", 8)
        lT.Font = infolbl
        ' AutoSize is turned off so the fixed width matching cimg lets the centred alignment take
        ' effect.
        lT.AutoSize = False
        lT.TextAlign = ContentAlignment.MiddleCenter
        lT.Left = cimg.Left
        lT.Width = cimg.Width
        lT.Height = 25
        convertbtn.Visible = False
        l1.Visible = False
        l2.Visible = False
        l3.Visible = False

        ' Files are processed in slot order, 1 then 2 then 3. Each one waits for its own Lame.exe
        ' run to finish before the next starts.
        If file1included Then

            ' With one file, the output name comes from the step 2 name box plus .mp3; for
            ' example, the name 'track' and folder 'C:\out' give 'C:\out\track.mp3'.
            If numfiles = 1 Then
                'create file name
                Dim destname1 As String
                destname1 = "\" & destname.Text & ".mp3"

                Dim p1 As New Process
                p1.StartInfo.FileName = "Lame.exe"
                ' For the Medium preset this produces ' --nohist --preset standard "C:\in\a.wav"
                ' "C:\out\track.mp3"'. Double quotes are stripped from the typed paths so they
                ' cannot end the quoted arguments early.
                p1.StartInfo.Arguments = " --nohist " + preset + """" + filetxtbox1.Text.Replace("""", "") + """" + " """ + destfolder.Text.Replace("""", "") + destname1.Replace("""", "") + """"
                p1.StartInfo.CreateNoWindow = True
                p1.StartInfo.UseShellExecute = False
                p1.StartInfo.RedirectStandardOutput = True
                p1.StartInfo.RedirectStandardError = True
                ' Started without a window; its progress lines arrive on the redirected error
                ' stream read below.
                p1.Start()
                ' Reading until the error stream closes keeps this handler here while Lame.exe
                ' produces output. DoEvents lets the form repaint and handle input in the
                ' meantime, so the status text and loading picture appear.
                While Not p1.StandardError.EndOfStream
                    lameoutput = p1.StandardError.ReadLine + Environment.NewLine
                    lT.Text = "Converting wav file"
                    cimg.Visible = True
                    Application.DoEvents()
                End While
                lT.Text = "Conversion completed successfully"
                cimg.Visible = False
                ' Reached once the error stream has closed; this waits for the process itself to
                ' exit before the next slot is handled.
                p1.WaitForExit()

            ElseIf numfiles > 1 Then

                'create file name
                Dim destname1 As String
                ' With several files, each output keeps its input's name with '.wav' replaced by
                ' '.mp3', so 'C:\in\a.wav' becomes '\a.mp3' under the chosen folder; the name box
                ' is not used.
                destname1 = "\" & My.Computer.FileSystem.GetName(filetxtbox1.Text).Replace(".wav", ".mp3")

                Dim p1 As New Process
                p1.StartInfo.FileName = "Lame.exe"
                p1.StartInfo.Arguments = " --nohist " + preset + """" + filetxtbox1.Text.Replace("""", "") + """" + " """ + destfolder.Text.Replace("""", "") + destname1.Replace("""", "") + """"
                p1.StartInfo.CreateNoWindow = True
                p1.StartInfo.UseShellExecute = False
                p1.StartInfo.RedirectStandardOutput = True
                p1.StartInfo.RedirectStandardError = True
                p1.Start()
                ' Counted before the read loop so the status shows this file's position, for
                ' example 'Converting 2 of 3 files' for the second of three.
                currfile = currfile + 1
                While Not p1.StandardError.EndOfStream
                    lameoutput = p1.StandardError.ReadLine + Environment.NewLine
                    lT.Text = "Converting " & currfile & " of " & numfiles & " files"
                    cimg.Visible = True
                    Application.DoEvents()
                End While
                ' Shown after each file and replaced by the next file's status if another slot
                ' follows.
                lT.Text = "Conversion completed successfully"
                cimg.Visible = False
                p1.WaitForExit()
            End If
        End If
        ' Same two naming cases as slot 1, using filetxtbox2; in the single-file case the name box
        ' names this output.
        If file2included Then

            If numfiles = 1 Then
                'create file name
                Dim destname2 As String
                destname2 = "\" & destname.Text & ".mp3"

                Dim p2 As New Process
                p2.StartInfo.FileName = "Lame.exe"
                p2.StartInfo.Arguments = " --nohist " + preset + """" + filetxtbox2.Text.Replace("""", "") + """" + " """ + destfolder.Text.Replace("""", "") + destname2.Replace("""", "") + """"
                p2.StartInfo.CreateNoWindow = True
                p2.StartInfo.UseShellExecute = False
                p2.StartInfo.RedirectStandardOutput = True
                p2.StartInfo.RedirectStandardError = True
                p2.Start()
                While Not p2.StandardError.EndOfStream
                    lameoutput = p2.StandardError.ReadLine + Environment.NewLine
                    lT.Text = "Converting wav file"
                    cimg.Visible = True
                    Application.DoEvents()
                End While
                lT.Text = "Conversion completed successfully"
                cimg.Visible = False
                p2.WaitForExit()

            ElseIf numfiles > 1 Then

                'create file name
                Dim destname2 As String
                destname2 = "\" & My.Computer.FileSystem.GetName(filetxtbox2.Text).Replace(".wav", ".mp3")

                Dim p2 As New Process
                p2.StartInfo.FileName = "Lame.exe"
                p2.StartInfo.Arguments = " --nohist " + preset + """" + filetxtbox2.Text.Replace("""", "") + """" + " """ + destfolder.Text.Replace("""", "") + destname2.Replace("""", "") + """"
                p2.StartInfo.CreateNoWindow = True
                p2.StartInfo.UseShellExecute = False
                p2.StartInfo.RedirectStandardOutput = True
                p2.StartInfo.RedirectStandardError = True
                p2.Start()
                currfile = currfile + 1
                While Not p2.StandardError.EndOfStream
                    lameoutput = p2.StandardError.ReadLine + Environment.NewLine
                    lT.Text = "Converting " & currfile & " of " & numfiles & " files"
                    cimg.Visible = True
                    Application.DoEvents()
                End While
                lT.Text = "Conversion completed successfully"
                cimg.Visible = False
                p2.WaitForExit()
            End If
        End If
        ' Same as slots 1 and 2, using filetxtbox3.
        If file3included Then

            If numfiles = 1 Then
                'create file name
                Dim destname3 As String
                destname3 = "\" & destname.Text & ".mp3"

                Dim p3 As New Process
                p3.StartInfo.FileName = "Lame.exe"
                p3.StartInfo.Arguments = " --nohist " + preset + """" + filetxtbox3.Text.Replace("""", "") + """" + " """ + destfolder.Text.Replace("""", "") + destname3.Replace("""", "") + """"
                p3.StartInfo.CreateNoWindow = True
                p3.StartInfo.UseShellExecute = False
                p3.StartInfo.RedirectStandardOutput = True
                p3.StartInfo.RedirectStandardError = True
                p3.Start()
                While Not p3.StandardError.EndOfStream
                    lameoutput = p3.StandardError.ReadLine + Environment.NewLine
                    lT.Text = "Converting wav file"
                    cimg.Visible = True
                    Application.DoEvents()
                End While
                lT.Text = "Conversion completed successfully"
                cimg.Visible = False
                p3.WaitForExit()

            ElseIf numfiles > 1 Then

                'create file name
                Dim destname3 As String
                destname3 = "\" & My.Computer.FileSystem.GetName(filetxtbox3.Text).Replace(".wav", ".mp3")

                Dim p3 As New Process
                p3.StartInfo.FileName = "Lame.exe"
                p3.StartInfo.Arguments = " --nohist " + preset + """" + filetxtbox3.Text.Replace("""", "") + """" + " """ + destfolder.Text.Replace("""", "") + destname3.Replace("""", "") + """"
                p3.StartInfo.CreateNoWindow = True
                p3.StartInfo.UseShellExecute = False
                p3.StartInfo.RedirectStandardOutput = True
                p3.StartInfo.RedirectStandardError = True
                p3.Start()
                currfile = currfile + 1
                While Not p3.StandardError.EndOfStream
                    lameoutput = p3.StandardError.ReadLine + Environment.NewLine
                    lT.Text = "Converting " & currfile & " of " & numfiles & " files"
                    cimg.Visible = True
                    Application.DoEvents()
                End While
                lT.Text = "Conversion completed successfully"
                cimg.Visible = False
                p3.WaitForExit()
            End If
        End If

    End Sub

    ''''PRESET RADIOBOXES
    Private Sub rhighcheckchanged(ByVal s As Object, ByVal e As System.EventArgs)
        ' CheckedChanged fires on the button being cleared as well as on the one being set, so
        ' each handler writes preset only when its own button is checked.
        If rhigh.Checked Then
            ' High maps to '--preset extreme', Medium to '--preset standard' and Low to '--preset
            ' medium'.
            preset = "--preset extreme "
        End If
    End Sub
    Private Sub rmediumcheckchanged(ByVal s As Object, ByVal e As System.EventArgs)
        If rmedium.Checked Then
            preset = "--preset standard "
        End If
    End Sub
    Private Sub rlowcheckchanged(ByVal s As Object, ByVal e As System.EventArgs)
        If rlow.Checked Then
            preset = "--preset medium "
        End If
    End Sub


    ''''FILEREMOVEBUTTONS
    Private Sub fileremovebtn1click(ByVal s As Object, ByVal e As System.EventArgs)
        ' Toggles slot 1. Including it enables the row, shows the remove icon and adds one to
        ' numfiles; excluding it does the reverse, so numfiles stays equal to the number of
        ' included slots. With every slot excluded, numfiles is 0 and convertbtnclick starts no
        ' process.
        If Not file1included Then      '1 is not included
            filetxtbox1.Enabled = True
            filetxtbtn1.Enabled = True
            fileremovebtn1.Image = My.Resources.premovedefault
            filetxtbtn1.Image = My.Resources.pbrowse
            numfiles = numfiles + 1
            file1included = True
        ElseIf file1included Then   '1 is included
            filetxtbox1.Enabled = False
            filetxtbtn1.Enabled = False
            fileremovebtn1.Image = My.Resources.padd
            filetxtbtn1.Image = My.Resources.pbrowsedisable
            numfiles = numfiles - 1
            file1included = False
        End If

    End Sub
    ''' <summary>
    ''' Same toggle as fileremovebtn1click, for slot 2.
    ''' </summary>
    Private Sub fileremovebtn2click(ByVal s As Object, ByVal e As System.EventArgs)
        If Not file2included Then
            filetxtbox2.Enabled = True
            filetxtbtn2.Enabled = True
            fileremovebtn2.Image = My.Resources.premovedefault
            filetxtbtn2.Image = My.Resources.pbrowse
            numfiles = numfiles + 1
            file2included = True
        ElseIf file2included Then
            filetxtbox2.Enabled = False
            filetxtbtn2.Enabled = False
            fileremovebtn2.Image = My.Resources.padd
            filetxtbtn2.Image = My.Resources.pbrowsedisable
            numfiles = numfiles - 1
            file2included = False
        End If
    End Sub
    ''' <summary>
    ''' Same toggle as fileremovebtn1click, for slot 3.
    ''' </summary>
    Private Sub fileremovebtn3click(ByVal s As Object, ByVal e As System.EventArgs)
        If Not file3included Then
            filetxtbox3.Enabled = True
            filetxtbtn3.Enabled = True
            fileremovebtn3.Image = My.Resources.premovedefault
            filetxtbtn3.Image = My.Resources.pbrowse
            numfiles = numfiles + 1
            file3included = True
        ElseIf file3included Then
            filetxtbox3.Enabled = False
            filetxtbtn3.Enabled = False
            fileremovebtn3.Image = My.Resources.padd
            filetxtbtn3.Image = My.Resources.pbrowsedisable
            numfiles = numfiles - 1
            file3included = False
        End If
    End Sub

    ''''F1, F2, F3 BUTTONS

    Private Sub f1btnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        'change f btns images
        f1btn.Image = My.Resources.pf1select
        ' Going back to step 1 needs no check; only the chosen step button keeps its selected
        ' picture.
        f2btn.Image = My.Resources.pf2
        f3btn.Image = My.Resources.pf3
        'hide f3 content
        lT.Visible = False
        l1.Visible = False
        l2.Visible = False
        l3.Visible = False
        convertbtn.Visible = False
        'hide f2 content
        destgroupbox.Visible = False
        presetgroupbox.Visible = False
        'mainbtn image change
        mainbtn.Image = My.Resources.sfil
        'unhide f1 content
        filetxtbox1.Visible = True
        ' Rows of excluded slots are shown too; they stay disabled until their toggle includes
        ' them.
        filetxtbtn1.Visible = True
        fileremovebtn1.Visible = True
        filetxtbox2.Visible = True
        filetxtbtn2.Visible = True
        fileremovebtn2.Visible = True
        filetxtbox3.Visible = True
        filetxtbtn3.Visible = True
        fileremovebtn3.Visible = True


    End Sub

    ''' <summary>
    ''' Entering step 2 first checks the included slots in order 1, 2, 3. The first one whose text
    ''' is empty or lacks '.wav' (matched case-sensitively anywhere in the path) shows the message,
    ''' and the step does not change.
    ''' </summary>
    Private Sub f2btnClick(ByVal sender As Object, ByVal e As System.EventArgs)

        'Replace "" in textboxes with error msg
        If file1included And (filetxtbox1.Text = Nothing Or Not filetxtbox1.Text.Contains(".wav")) Then
            MsgBox("An error has occurred, here are some possible solutions:" + vbNewLine + "    1. Ensure that all fields you have enabled are filled" + vbNewLine + "    2. Ensure that the files included are valid wav files" + vbNewLine + "    3. To exclude a file click the 'X' button", MsgBoxStyle.Exclamation, "Oops...")
            'textbox 2
        ElseIf file2included And (filetxtbox2.Text = Nothing Or Not filetxtbox2.Text.Contains(".wav")) Then
            MsgBox("An error has occurred, here are some possible solutions:" + vbNewLine + "    1. Ensure that all fields you have enabled are filled" + vbNewLine + "    2. Ensure that the files included are valid wav files" + vbNewLine + "    3. To exclude a file click the 'X' button", MsgBoxStyle.Exclamation, "Oops...")
            'textbox 3
        ElseIf file3included And (filetxtbox3.Text = Nothing Or Not filetxtbox3.Text.Contains(".wav")) Then
            MsgBox("An error has occurred, here are some possible solutions:" + vbNewLine + "    1. Ensure that all fields you have enabled are filled" + vbNewLine + "    2. Ensure that the files included are valid wav files" + vbNewLine + "    3. To exclude a file click the 'X' button", MsgBoxStyle.Exclamation, "Oops...")
        Else
            'change f btns images
            f2btn.Image = My.Resources.pf2select
            f3btn.Image = My.Resources.pf3
            f1btn.Image = My.Resources.pf1
            'hide f3 content
            lT.Visible = False
            l1.Visible = False
            l2.Visible = False
            l3.Visible = False
            convertbtn.Visible = False
            'mainbtn image change
            mainbtn.Image = My.Resources.sfil2
            'hide f1 contents
            filetxtbox1.Visible = False
            filetxtbtn1.Visible = False
            fileremovebtn1.Visible = False
            filetxtbox2.Visible = False
            filetxtbtn2.Visible = False
            fileremovebtn2.Visible = False
            filetxtbox3.Visible = False
            filetxtbtn3.Visible = False
            fileremovebtn3.Visible = False
            'unhide f2 contents
            destgroupbox.Visible = True
            presetgroupbox.Visible = True

            ' Refills the name and folder from the first included file each time step 2 is
            ' entered, replacing earlier edits. GetName keeps the extension, so 'C:\in\a.wav'
            ' gives the name 'a.wav' and the folder 'C:\in'.
            If file1included Then
                'Get name of file
                destname.Text = My.Computer.FileSystem.GetName(filetxtbox1.Text)
                destfolder.Text = My.Computer.FileSystem.GetParentPath(filetxtbox1.Text)
            ElseIf file2included Then
                'Get name of file
                destname.Text = My.Computer.FileSystem.GetName(filetxtbox2.Text)
                destfolder.Text = My.Computer.FileSystem.GetParentPath(filetxtbox2.Text)
            ElseIf file3included Then
                'Get name of file
                destname.Text = My.Computer.FileSystem.GetName(filetxtbox3.Text)
                destfolder.Text = My.Computer.FileSystem.GetParentPath(filetxtbox3.Text)
            End If

        End If


    End Sub

    ''' <summary>
    ''' Builds the step 3 summary: lT and the convert button are shown, and each included file takes
    ''' the next free label so the numbering has no gaps.
    ''' </summary>
    Private Sub f3btnClick(ByVal sender As Object, ByVal e As System.EventArgs)

        f1btn.Image = My.Resources.pf1
        f2btn.Image = My.Resources.pf2
        f3btn.Image = My.Resources.pf3select
        'hide f2 content
        destgroupbox.Visible = False
        presetgroupbox.Visible = False
        'change mainbtn image
        mainbtn.Image = My.Resources.sfil3
        'hide f1 contents
        filetxtbox1.Visible = False
        filetxtbtn1.Visible = False
        fileremovebtn1.Visible = False
        filetxtbox2.Visible = False
        filetxtbtn2.Visible = False
        fileremovebtn2.Visible = False
        filetxtbox3.Visible = False
        filetxtbtn3.Visible = False
        fileremovebtn3.Visible = False

        'show f3 content

        lT.Visible = True
        convertbtn.Visible = True

        ' Labels are assigned by counting the included slots before each one. Slot 1 always goes
        ' to l1, slot 2 to l1 or l2, and slot 3 to l1, l2 or l3. With slots 1 and 3 included, l1
        ' reads '(1) a.wav' and l2 reads '(2) c.wav'.
        If file1included Then
            l1.Visible = True
            l1.Text = "(1) " & My.Computer.FileSystem.GetName(filetxtbox1.Text)
        End If

        If file2included And Not file1included Then
            l1.Visible = True
            l1.Text = "(1) " & My.Computer.FileSystem.GetName(filetxtbox2.Text)
        ElseIf file2included And file1included Then
            l2.Visible = True
            l2.Text = "(2) " & My.Computer.FileSystem.GetName(filetxtbox2.Text)
        End If

        ' The 1-and-3 and 2-and-3 cases both give slot 3 the second label, since exactly one
        ' earlier slot is included.
        If file3included And Not file2included And Not file1included Then
            l1.Visible = True
            l1.Text = "(1) " & My.Computer.FileSystem.GetName(filetxtbox3.Text)
        ElseIf file3included And Not file2included And file1included Then
            l2.Visible = True
            l2.Text = "(2) " & My.Computer.FileSystem.GetName(filetxtbox3.Text)
        ElseIf file3included And file2included And Not file1included Then
            l2.Visible = True
            l2.Text = "(2) " & My.Computer.FileSystem.GetName(filetxtbox3.Text)
        ElseIf file3included And file2included And file1included Then
            l3.Visible = True
            l3.Text = "(3) " & My.Computer.FileSystem.GetName(filetxtbox3.Text)
        End If
    End Sub


    ''''PREVIOUS, NEXT BUTTONS
    ' The step shown is the one whose controls are visible: step 1's file boxes, step 2's
    ' destination, step 3's summary.
    Private Sub previousbtnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Going back from step 3 to step 2 runs through f2btnClick, so the slots are checked again
        ' and the destination fields are refilled.
        If lT.Visible Then
            f2btnClick(sender, e)
        ElseIf destgroupbox.Visible Then
            f1btnClick(sender, e)
        End If
    End Sub
    Private Sub nextbtnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' On step 3 neither branch matches, so Next does nothing there; from step 1 the move to
        ' step 2 is subject to f2btnClick's check.
        If filetxtbox1.Visible Then
            f2btnClick(sender, e)
        ElseIf destgroupbox.Visible Then
            f3btnClick(sender, e)
        End If
    End Sub
    ''''PAINT LAYOUTS
    ''' <summary>
    ''' The intro, while Timer1 runs: two notes and the words WAV and MP3 slide in from both sides
    ''' (r1 to r4 are their left edges), meet in the middle and pass on; past the meeting the notes
    ''' fade with a (100 to 0), then the words with b (255 to 0).
    ''' </summary>
    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        rc1 = New Rectangle(r1, 110, 28, 28)
        rc2 = New Rectangle(r2, 145, 300, 36)
        rc3 = New Rectangle(CInt(r3), 190, 28, 28)
        rc4 = New Rectangle(r4, 225, 300, 36)
        ' The rectangles are updated before this check, so once Timer1 stops the form paints
        ' nothing of the intro; Timer1_Tick invalidates once more at that point to clear it.
        If Not Timer1.Enabled Then Exit Sub
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        ' The note alpha scales a from 0–100 to 0–255, while the words use b directly.
        Using notes As New SolidBrush(Color.FromArgb(a * 255 \ 100, Color.SteelBlue)), _
              words As New SolidBrush(Color.FromArgb(b, Color.DarkSlateGray)), _
              f As New Font("Arial", 20, FontStyle.Bold), fn As New Font("Arial", 18, FontStyle.Bold)
            ' The two note characters are drawn into the left and right note rectangles; only the
            ' words are centred.
            e.Graphics.DrawString(ChrW(&H266A), fn, notes, rc1)
            e.Graphics.DrawString(ChrW(&H266B), fn, notes, rc3)
            Dim sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            e.Graphics.DrawString("WAV", f, words, rc2, sf)
            e.Graphics.DrawString("MP3", f, words, rc4, sf)
        End Using
    End Sub
    Private Sub pnPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        'background picture on modes
        Dim lgb As Drawing2D.LinearGradientBrush
        ' Draws the picture scaled to the panel, then a horizontal gradient from translucent to
        ' solid white, then a white layer of alpha m. At m = 255 the panel is plain white, and as
        ' Timer2 lowers m the picture under the gradient shows through.
        e.Graphics.DrawImage(My.Resources.terapi_musik, 0, 0, pn.Width, pn.Height)
        lgb = New Drawing2D.LinearGradientBrush(pn.ClientRectangle, _
            Color.FromArgb(120, Color.White), _
            Color.White, _
            Drawing2D.LinearGradientMode.Horizontal)

        ' Me.ClientRectangle is the form's area; drawing it on the panel's Graphics clips it to
        ' the panel.
        e.Graphics.FillRectangle(lgb, Me.ClientRectangle)
        e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(m, Color.White)), Me.ClientRectangle)
    End Sub
    Private Sub mainbtnPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Covers the header picture with white of alpha m, so it fades in together with the panel.
        e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(m, Color.White)), Me.ClientRectangle)
    End Sub

    ' FILE BROWSEBUTTON

    'filetxtbtn1
    Private Sub filetxtbtn1MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        filetxtbtn1.Image = My.Resources.pbrowse
    End Sub
    Private Sub filetxtbtn1Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The clicked picture stays until the mouse leaves. The file name is written only on OK,
        ' so cancelling keeps the previous path.
        filetxtbtn1.Image = My.Resources.pbrowseclick
        Me.Dialog1.Title = "Select WAVE File"
        If Me.Dialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            filetxtbox1.Text = Dialog1.FileName
        End If
    End Sub
    Private Sub filetxtbtn1MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        filetxtbtn1.Image = My.Resources.pbrowseenter
    End Sub

    'filetxtbtn2
    Private Sub filetxtbtn2MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        filetxtbtn2.Image = My.Resources.pbrowse
    End Sub
    Private Sub filetxtbtn2Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same as slot 1, writing to filetxtbox2.
        filetxtbtn2.Image = My.Resources.pbrowseclick
        Me.Dialog1.Title = "Select WAVE File"
        If Me.Dialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            filetxtbox2.Text = Dialog1.FileName
        End If
    End Sub
    Private Sub filetxtbtn2MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        filetxtbtn2.Image = My.Resources.pbrowseenter
    End Sub

    'filetxtbtn3
    Private Sub filetxtbtn3MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        filetxtbtn3.Image = My.Resources.pbrowse
    End Sub
    Private Sub filetxtbtn3Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same as slot 1, writing to filetxtbox3.
        filetxtbtn3.Image = My.Resources.pbrowseclick
        Me.Dialog1.Title = "Select WAVE File"
        If Me.Dialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            filetxtbox3.Text = Dialog1.FileName
        End If
    End Sub
    Private Sub filetxtbtn3MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        filetxtbtn3.Image = My.Resources.pbrowseenter
    End Sub

    'time 1
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick

        'easein effect up
        r1 += 1.5
        ' r2 and r4 each move 5 pixels toward the other, so their 900-pixel gap closes by 10 a
        ' tick. They are equal at 150 after 90 ticks, and WAV passes MP3 on the next tick.
        r2 += 5

        'easein effect down
        r3 -= 2.8
        r4 -= 5

        ' Repaints with the new positions; rc2 and rc4 are rebuilt only when that paint happens.
        Invalidate()

        ' Once the words have crossed, the notes fade first (a drops 2 per tick, 50 ticks from
        ' 100), then the words (b drops 5 per tick, 51 ticks from 255). The shapes keep moving
        ' throughout because their positions are updated above.
        If rc2.Left > rc4.Left Then
            If a > 0 Then
                a = a - 2
                Exit Sub
            Else
                If b > 0 Then
                    b = b - 5
                    Exit Sub
                Else
                    ' With both at 0 the intro ends: b is restored, the form repaints without the
                    ' intro because Timer1 is off by then, and Timer2 starts the panel fade-in.
                    b = 255
                    Invalidate()
                    pn.Visible = True
                    mainbtn.Visible = True
                    Timer2.Enabled = True
                    Timer1.Enabled = False
                End If
            End If
        End If

    End Sub

    'time 2
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer2.Tick


        ' Each tick lowers the cover alpha by 5 and repaints the panel and header; starting from
        ' 255, it reaches 0 after 51 ticks.
        If m > 0 Then

            m -= 5
            pn.Invalidate()
            mainbtn.Invalidate()

            Exit Sub

        Else
            ' Stops the fade and shows step 1 and the navigation row; f1btn already has its
            ' selected picture from Load.
            Timer2.Enabled = False


            filetxtbox1.Visible = True
            filetxtbtn1.Visible = True
            fileremovebtn1.Visible = True
            filetxtbox2.Visible = True
            filetxtbtn2.Visible = True
            fileremovebtn2.Visible = True
            filetxtbox3.Visible = True
            filetxtbtn3.Visible = True
            fileremovebtn3.Visible = True

            previousbtn.Visible = True
            nextbtn.Visible = True
            f1btn.Visible = True
            f2btn.Visible = True
            f3btn.Visible = True
        End If


    End Sub


End Class
