Partial Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents player As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents opd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MMenu As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents open As System.Windows.Forms.MenuItem
    Friend WithEvents mexit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents play As System.Windows.Forms.MenuItem
    Friend WithEvents mstop As System.Windows.Forms.MenuItem
    Friend WithEvents mpause As System.Windows.Forms.MenuItem
    Friend WithEvents mvolume As System.Windows.Forms.MenuItem
    Friend WithEvents mup As System.Windows.Forms.MenuItem
    Friend WithEvents mdown As System.Windows.Forms.MenuItem
    Friend WithEvents mmute As System.Windows.Forms.MenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.player = New AxWMPLib.AxWindowsMediaPlayer
        Me.opd = New System.Windows.Forms.OpenFileDialog
        Me.MMenu = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.open = New System.Windows.Forms.MenuItem
        Me.mexit = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.play = New System.Windows.Forms.MenuItem
        Me.mstop = New System.Windows.Forms.MenuItem
        Me.mpause = New System.Windows.Forms.MenuItem
        Me.mvolume = New System.Windows.Forms.MenuItem
        Me.mup = New System.Windows.Forms.MenuItem
        Me.mdown = New System.Windows.Forms.MenuItem
        Me.mmute = New System.Windows.Forms.MenuItem
        CType(Me.player, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'player
        '
        Me.player.Enabled = True
        Me.player.Location = New System.Drawing.Point(0, 0)
        Me.player.Name = "player"
        Me.player.OcxState = CType(resources.GetObject("player.OcxState"), System.Windows.Forms.AxHost.State)
        Me.player.Size = New System.Drawing.Size(298, 250)
        Me.player.TabIndex = 1
        '
        'MMenu
        '
        Me.MMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem5})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.open, Me.mexit})
        Me.MenuItem1.Text = "File"
        '
        'open
        '
        Me.open.Index = 0
        Me.open.Text = "Open"
        '
        'mexit
        '
        Me.mexit.Index = 1
        Me.mexit.Text = "Exit"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 1
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.play, Me.mstop, Me.mpause, Me.mvolume})
        Me.MenuItem5.Text = "Player"
        '
        'play
        '
        Me.play.Index = 0
        Me.play.Text = "Play"
        '
        'mstop
        '
        Me.mstop.Index = 1
        Me.mstop.Text = "Stop"
        '
        'mpause
        '
        Me.mpause.Index = 2
        Me.mpause.Text = "Pause"
        '
        'mvolume
        '
        Me.mvolume.Index = 3
        Me.mvolume.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mup, Me.mdown, Me.mmute})
        Me.mvolume.Text = "Volume "
        '
        'mup
        '
        Me.mup.Index = 0
        Me.mup.Text = "Up"
        '
        'mdown
        '
        Me.mdown.Index = 1
        Me.mdown.Text = "Down"
        '
        'mmute
        '
        Me.mmute.Index = 2
        Me.mmute.Text = "Mute"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(296, 251)
        Me.Controls.Add(Me.player)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Menu = Me.MMenu
        Me.Name = "Form1"
        Me.Text = "Media Player"
        CType(Me.player, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
