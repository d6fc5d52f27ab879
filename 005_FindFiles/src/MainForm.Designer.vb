Imports System.ComponentModel

Partial Class MainForm
    ''' <summary>
    ''' Required designer variable.
    ''' </summary>
    Private components As System.ComponentModel.IContainer = Nothing

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.labelSearch = New System.Windows.Forms.Label()
        Me.comboPath = New System.Windows.Forms.ComboBox()
        Me.checkInclude = New System.Windows.Forms.CheckBox()
        Me.buttonClean = New FindFiles.VistaButton()
        Me.buttonClose = New FindFiles.VistaButton()
        Me.buttonStop = New FindFiles.VistaButton()
        Me.buttonStart = New FindFiles.VistaButton()
        Me.buttonBrowse = New FindFiles.VistaButton()
        Me.dataGridViewFiles = New System.Windows.Forms.DataGridView()
        Me.PosColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CheckFileColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.FileSizeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FileDateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FilePathColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.linkCheck = New System.Windows.Forms.LinkLabel()
        Me.linkUncheck = New System.Windows.Forms.LinkLabel()
        CType(Me.dataGridViewFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'labelSearch
        '
        Me.labelSearch.AutoSize = True
        Me.labelSearch.BackColor = System.Drawing.Color.Transparent
        Me.labelSearch.Location = New System.Drawing.Point(3, 8)
        Me.labelSearch.Name = "labelSearch"
        Me.labelSearch.Size = New System.Drawing.Size(115, 13)
        Me.labelSearch.TabIndex = 17
        Me.labelSearch.Text = "Search In Directories..."
        '
        'comboPath
        '
        Me.comboPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comboPath.FormattingEnabled = True
        Me.comboPath.Location = New System.Drawing.Point(5, 25)
        Me.comboPath.Name = "comboPath"
        Me.comboPath.Size = New System.Drawing.Size(401, 21)
        Me.comboPath.TabIndex = 0
        AddHandler Me.comboPath.DropDown, AddressOf Me.OnPathDropDown
        '
        'checkInclude
        '
        Me.checkInclude.AutoSize = True
        Me.checkInclude.BackColor = System.Drawing.Color.Transparent
        Me.checkInclude.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.checkInclude.Checked = True
        Me.checkInclude.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkInclude.Location = New System.Drawing.Point(6, 62)
        Me.checkInclude.Name = "checkInclude"
        Me.checkInclude.Size = New System.Drawing.Size(131, 17)
        Me.checkInclude.TabIndex = 2
        Me.checkInclude.Text = "Include Subdirectories"
        Me.checkInclude.UseVisualStyleBackColor = False
        '
        'buttonClean
        '
        Me.buttonClean.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonClean.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buttonClean.Enabled = False
        Me.buttonClean.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buttonClean.Location = New System.Drawing.Point(362, 362)
        Me.buttonClean.Name = "buttonClean"
        Me.buttonClean.Size = New System.Drawing.Size(128, 26)
        Me.buttonClean.TabIndex = 6
        Me.buttonClean.Text = "Clean"
        Me.buttonClean.UseVisualStyleBackColor = True
        AddHandler Me.buttonClean.Click, AddressOf Me.OnButtonClean
        '
        'buttonClose
        '
        Me.buttonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buttonClose.Location = New System.Drawing.Point(227, 362)
        Me.buttonClose.Name = "buttonClose"
        Me.buttonClose.Size = New System.Drawing.Size(128, 26)
        Me.buttonClose.TabIndex = 7
        Me.buttonClose.Text = "Close"
        Me.buttonClose.UseVisualStyleBackColor = True
        AddHandler Me.buttonClose.Click, AddressOf Me.OnClose
        '
        'buttonStop
        '
        Me.buttonStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonStop.Enabled = False
        Me.buttonStop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buttonStop.Location = New System.Drawing.Point(362, 57)
        Me.buttonStop.Name = "buttonStop"
        Me.buttonStop.Size = New System.Drawing.Size(128, 26)
        Me.buttonStop.TabIndex = 4
        Me.buttonStop.Text = "Stop Search"
        Me.buttonStop.UseVisualStyleBackColor = True
        AddHandler Me.buttonStop.Click, AddressOf Me.OnButtonStop
        '
        'buttonStart
        '
        Me.buttonStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buttonStart.Location = New System.Drawing.Point(227, 57)
        Me.buttonStart.Name = "buttonStart"
        Me.buttonStart.Size = New System.Drawing.Size(128, 26)
        Me.buttonStart.TabIndex = 3
        Me.buttonStart.Text = "Start Search"
        Me.buttonStart.UseVisualStyleBackColor = True
        AddHandler Me.buttonStart.Click, AddressOf Me.OnButtonStart
        '
        'buttonBrowse
        '
        Me.buttonBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buttonBrowse.Location = New System.Drawing.Point(411, 24)
        Me.buttonBrowse.Name = "buttonBrowse"
        Me.buttonBrowse.Size = New System.Drawing.Size(79, 22)
        Me.buttonBrowse.TabIndex = 1
        Me.buttonBrowse.Text = "Browse"
        Me.buttonBrowse.UseVisualStyleBackColor = True
        AddHandler Me.buttonBrowse.Click, AddressOf Me.OnButtonBrowse
        '
        'dataGridViewFiles
        '
        Me.dataGridViewFiles.AllowUserToAddRows = False
        Me.dataGridViewFiles.AllowUserToDeleteRows = False
        Me.dataGridViewFiles.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.PaleGoldenrod
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Tan
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        Me.dataGridViewFiles.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dataGridViewFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dataGridViewFiles.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dataGridViewFiles.BackgroundColor = System.Drawing.Color.Silver
        Me.dataGridViewFiles.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dataGridViewFiles.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dataGridViewFiles.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dataGridViewFiles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridViewFiles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PosColumn, Me.CheckFileColumn, Me.FileSizeColumn, Me.FileDateColumn, Me.FilePathColumn})
        Me.dataGridViewFiles.GridColor = System.Drawing.Color.DimGray
        Me.dataGridViewFiles.Location = New System.Drawing.Point(5, 94)
        Me.dataGridViewFiles.MultiSelect = False
        Me.dataGridViewFiles.Name = "dataGridViewFiles"
        Me.dataGridViewFiles.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dataGridViewFiles.RowHeadersVisible = False
        Me.dataGridViewFiles.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dataGridViewFiles.Size = New System.Drawing.Size(487, 257)
        Me.dataGridViewFiles.TabIndex = 18
        '
        'PosColumn
        '
        Me.PosColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Tan
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.White
        Me.PosColumn.DefaultCellStyle = DataGridViewCellStyle3
        Me.PosColumn.FillWeight = 700.0!
        Me.PosColumn.HeaderText = "Pos"
        Me.PosColumn.MaxInputLength = 6
        Me.PosColumn.MinimumWidth = 50
        Me.PosColumn.Name = "PosColumn"
        Me.PosColumn.Width = 53
        '
        'CheckFileColumn
        '
        Me.CheckFileColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle4.NullValue = False
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Tan
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.White
        Me.CheckFileColumn.DefaultCellStyle = DataGridViewCellStyle4
        Me.CheckFileColumn.FalseValue = "0"
        Me.CheckFileColumn.HeaderText = "Del"
        Me.CheckFileColumn.MinimumWidth = 40
        Me.CheckFileColumn.Name = "CheckFileColumn"
        Me.CheckFileColumn.TrueValue = "1"
        Me.CheckFileColumn.Width = 40
        '
        'FileSizeColumn
        '
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.Tan
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.White
        Me.FileSizeColumn.DefaultCellStyle = DataGridViewCellStyle5
        Me.FileSizeColumn.HeaderText = "File Size"
        Me.FileSizeColumn.MaxInputLength = 20
        Me.FileSizeColumn.Name = "FileSizeColumn"
        Me.FileSizeColumn.Width = 88
        '
        'FileDateColumn
        '
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.Tan
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.White
        Me.FileDateColumn.DefaultCellStyle = DataGridViewCellStyle6
        Me.FileDateColumn.HeaderText = "Date"
        Me.FileDateColumn.MaxInputLength = 20
        Me.FileDateColumn.MinimumWidth = 100
        Me.FileDateColumn.Name = "FileDateColumn"
        '
        'FilePathColumn
        '
        Me.FilePathColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.Tan
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.White
        Me.FilePathColumn.DefaultCellStyle = DataGridViewCellStyle7
        Me.FilePathColumn.HeaderText = "File Path"
        Me.FilePathColumn.MinimumWidth = 100
        Me.FilePathColumn.Name = "FilePathColumn"
        '
        'linkCheck
        '
        Me.linkCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.linkCheck.AutoSize = True
        Me.linkCheck.BackColor = System.Drawing.Color.Transparent
        Me.linkCheck.Location = New System.Drawing.Point(56, 357)
        Me.linkCheck.Name = "linkCheck"
        Me.linkCheck.Size = New System.Drawing.Size(52, 13)
        Me.linkCheck.TabIndex = 19
        Me.linkCheck.TabStop = True
        Me.linkCheck.Text = "Check All"
        Me.linkCheck.Visible = False
        AddHandler Me.linkCheck.Click, AddressOf Me.OnCheck
        '
        'linkUncheck
        '
        Me.linkUncheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.linkUncheck.AutoSize = True
        Me.linkUncheck.BackColor = System.Drawing.Color.Transparent
        Me.linkUncheck.Location = New System.Drawing.Point(3, 357)
        Me.linkUncheck.Name = "linkUncheck"
        Me.linkUncheck.Size = New System.Drawing.Size(45, 13)
        Me.linkUncheck.TabIndex = 20
        Me.linkUncheck.TabStop = True
        Me.linkUncheck.Text = "Clear All"
        Me.linkUncheck.Visible = False
        AddHandler Me.linkUncheck.Click, AddressOf Me.OnUncheck
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buttonClose
        Me.ClientSize = New System.Drawing.Size(498, 398)
        Me.Controls.Add(Me.linkUncheck)
        Me.Controls.Add(Me.linkCheck)
        Me.Controls.Add(Me.dataGridViewFiles)
        Me.Controls.Add(Me.buttonClean)
        Me.Controls.Add(Me.buttonClose)
        Me.Controls.Add(Me.buttonStop)
        Me.Controls.Add(Me.buttonStart)
        Me.Controls.Add(Me.labelSearch)
        Me.Controls.Add(Me.buttonBrowse)
        Me.Controls.Add(Me.comboPath)
        Me.Controls.Add(Me.checkInclude)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(500, 300)
        Me.Name = "MainForm"
        Me.Text = "FindFiles"
        CType(Me.dataGridViewFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

    Private labelSearch As System.Windows.Forms.Label
    Private comboPath As System.Windows.Forms.ComboBox
    Private buttonBrowse As FindFiles.VistaButton
    Private checkInclude As System.Windows.Forms.CheckBox
    Private buttonStart As FindFiles.VistaButton
    Private buttonStop As FindFiles.VistaButton
    Private buttonClose As FindFiles.VistaButton
    Private buttonClean As FindFiles.VistaButton
    Private dataGridViewFiles As System.Windows.Forms.DataGridView
    Private linkCheck As System.Windows.Forms.LinkLabel
    Private linkUncheck As System.Windows.Forms.LinkLabel
    Private PosColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private CheckFileColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private FileSizeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private FileDateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private FilePathColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
