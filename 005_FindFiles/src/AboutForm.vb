Imports System.Reflection

''' <summary>
''' About box of the Thumbs Cleaner, shown from the About entry of the window's system menu.
''' </summary>
Public Class AboutForm
    Inherits Form

    Private pictureBroom As PictureBox
    Private labelTitle As Label
    Private labelText As Label
    ''' <summary>
    ''' Set as both AcceptButton and CancelButton below, so Enter and Esc each close the dialog with
    ''' DialogResult.OK.
    ''' </summary>
    Private buttonOK As VistaButton

    Sub New()
        Me.InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Dim asm As AssemblyName = Assembly.GetExecutingAssembly().GetName()
        Me.pictureBroom = New PictureBox()
        Me.labelTitle = New Label()
        Me.labelText = New Label()
        Me.buttonOK = New VistaButton()
        Me.SuspendLayout()
        '
        'pictureBroom
        '
        Me.pictureBroom.Image = Resources.broom
        Me.pictureBroom.Location = New Point(12, 12)
        Me.pictureBroom.Name = "pictureBroom"
        Me.pictureBroom.Size = New Size(48, 48)
        Me.pictureBroom.SizeMode = PictureBoxSizeMode.Zoom
        '
        'labelTitle
        '
        Me.labelTitle.AutoSize = True
        Me.labelTitle.Font = New Font(Me.Font, FontStyle.Bold)
        Me.labelTitle.Location = New Point(72, 14)
        Me.labelTitle.Name = "labelTitle"
        Me.labelTitle.Text = "Thumbs Cleaner " & asm.Version.ToString()
        '
        'labelText
        '
        Me.labelText.Location = New Point(72, 36)
        Me.labelText.Name = "labelText"
        Me.labelText.Size = New Size(220, 44)
        Me.labelText.Text = "Finds and deletes the thumbnail cache files Thumbs.db, thumbcache_*.db and ehthumbs*.db."
        '
        'buttonOK
        '
        Me.buttonOK.DialogResult = DialogResult.OK
        Me.buttonOK.Location = New Point(110, 88)
        Me.buttonOK.Name = "buttonOK"
        Me.buttonOK.Size = New Size(80, 26)
        Me.buttonOK.Text = "OK"
        '
        'AboutForm
        '
        Me.AcceptButton = Me.buttonOK
        Me.CancelButton = Me.buttonOK
        Me.ClientSize = New Size(300, 124)
        Me.Controls.Add(Me.pictureBroom)
        Me.Controls.Add(Me.labelTitle)
        Me.Controls.Add(Me.labelText)
        Me.Controls.Add(Me.buttonOK)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "About Thumbs Cleaner"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
