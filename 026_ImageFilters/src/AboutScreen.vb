''' <summary>
''' The About box: the Image Filters banner (ctlLogo) over the program's name, version and a
''' line on what it does.
''' </summary>
Public Class AboutScreen
    Inherits Form

    Private Logo As ctlLogo
    Private lblAbout As Label
    Private WithEvents btnOK As Button

    Public Sub New()
        Me.Logo = New ctlLogo()
        Me.lblAbout = New Label()
        Me.btnOK = New Button()
        Me.SuspendLayout()
        ' No size is set here; the label starts at y 123, below the banner.
        Me.Logo.Location = New Point(0, 0)
        Me.lblAbout.Location = New Point(12, 123)
        Me.lblAbout.Size = New Size(264, 52)
        ' ProductName and ProductVersion come from the assembly's attributes, so the text follows
        ' the build; vbCrLf puts the description on the second line.
        Me.lblAbout.Text = Application.ProductName & " " & Application.ProductVersion & vbCrLf & _
            "Applies image filters (invert, blur, emboss, oil painting, fontify and more) with previews and undo."
        Me.btnOK.DialogResult = DialogResult.OK
        Me.btnOK.Location = New Point(201, 180)
        Me.btnOK.Size = New Size(75, 23)
        Me.btnOK.Text = "OK"
        ' One button serves as both AcceptButton and CancelButton, so Enter and Esc each close
        ' with OK.
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnOK
        Me.ClientSize = New Size(288, 213)
        Me.Controls.Add(Me.Logo)
        Me.Controls.Add(Me.lblAbout)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "About Image Filters"
        ' The positions above are all fixed by hand, so no layout pass is forced here.
        Me.ResumeLayout(False)
    End Sub

End Class
