<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btn_CheckAll = New System.Windows.Forms.Button()
        Me.btn_ClearAll = New System.Windows.Forms.Button()
        Me.btn_Clean = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Stop = New System.Windows.Forms.Button()
        Me.btn_Start = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.dataGridViewFiles = New System.Windows.Forms.DataGridView()
        Me.PosColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CheckFileColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.FileSizeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FileDateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FilePathColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.labelSearch = New System.Windows.Forms.Label()
        Me.checkInclude = New System.Windows.Forms.CheckBox()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.txtSearchedFiles = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtElapsedTime = New System.Windows.Forms.TextBox()
        CType(Me.dataGridViewFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_CheckAll
        '
        Me.btn_CheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_CheckAll.Location = New System.Drawing.Point(85, 423)
        Me.btn_CheckAll.Name = "btn_CheckAll"
        Me.btn_CheckAll.Size = New System.Drawing.Size(60, 22)
        Me.btn_CheckAll.TabIndex = 38
        Me.btn_CheckAll.Text = "Check All"
        Me.btn_CheckAll.UseVisualStyleBackColor = True
        Me.btn_CheckAll.Visible = False
        '
        'btn_ClearAll
        '
        Me.btn_ClearAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_ClearAll.Location = New System.Drawing.Point(15, 423)
        Me.btn_ClearAll.Name = "btn_ClearAll"
        Me.btn_ClearAll.Size = New System.Drawing.Size(66, 22)
        Me.btn_ClearAll.TabIndex = 37
        Me.btn_ClearAll.Text = "Clear All"
        Me.btn_ClearAll.UseVisualStyleBackColor = True
        Me.btn_ClearAll.Visible = False
        '
        'btn_Clean
        '
        Me.btn_Clean.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Clean.Enabled = False
        Me.btn_Clean.Location = New System.Drawing.Point(419, 423)
        Me.btn_Clean.Name = "btn_Clean"
        Me.btn_Clean.Size = New System.Drawing.Size(128, 26)
        Me.btn_Clean.TabIndex = 36
        Me.btn_Clean.Text = "Clean"
        Me.btn_Clean.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Close.Location = New System.Drawing.Point(284, 423)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(128, 26)
        Me.btn_Close.TabIndex = 35
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Stop
        '
        Me.btn_Stop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Stop.Enabled = False
        Me.btn_Stop.Location = New System.Drawing.Point(439, 56)
        Me.btn_Stop.Name = "btn_Stop"
        Me.btn_Stop.Size = New System.Drawing.Size(108, 26)
        Me.btn_Stop.TabIndex = 34
        Me.btn_Stop.Text = "Stop search"
        Me.btn_Stop.UseVisualStyleBackColor = True
        '
        'btn_Start
        '
        Me.btn_Start.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Start.Location = New System.Drawing.Point(325, 56)
        Me.btn_Start.Name = "btn_Start"
        Me.btn_Start.Size = New System.Drawing.Size(108, 26)
        Me.btn_Start.TabIndex = 33
        Me.btn_Start.Text = "Start search"
        Me.btn_Start.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(468, 24)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(79, 22)
        Me.Button1.TabIndex = 32
        Me.Button1.Text = "Browse"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'dataGridViewFiles
        '
        Me.dataGridViewFiles.AllowUserToAddRows = False
        Me.dataGridViewFiles.AllowUserToDeleteRows = False
        Me.dataGridViewFiles.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.PaleGoldenrod
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.Tan
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.White
        Me.dataGridViewFiles.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dataGridViewFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dataGridViewFiles.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dataGridViewFiles.BackgroundColor = System.Drawing.Color.Silver
        Me.dataGridViewFiles.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dataGridViewFiles.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dataGridViewFiles.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dataGridViewFiles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridViewFiles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PosColumn, Me.CheckFileColumn, Me.FileSizeColumn, Me.FileDateColumn, Me.FilePathColumn})
        Me.dataGridViewFiles.GridColor = System.Drawing.Color.DimGray
        Me.dataGridViewFiles.Location = New System.Drawing.Point(11, 91)
        Me.dataGridViewFiles.MultiSelect = False
        Me.dataGridViewFiles.Name = "dataGridViewFiles"
        Me.dataGridViewFiles.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dataGridViewFiles.RowHeadersVisible = False
        Me.dataGridViewFiles.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dataGridViewFiles.Size = New System.Drawing.Size(534, 323)
        Me.dataGridViewFiles.TabIndex = 31
        '
        'PosColumn
        '
        Me.PosColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Tan
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        Me.PosColumn.DefaultCellStyle = DataGridViewCellStyle1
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
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle2.NullValue = False
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Tan
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.White
        Me.CheckFileColumn.DefaultCellStyle = DataGridViewCellStyle2
        Me.CheckFileColumn.FalseValue = "0"
        Me.CheckFileColumn.HeaderText = "Del"
        Me.CheckFileColumn.MinimumWidth = 40
        Me.CheckFileColumn.Name = "CheckFileColumn"
        Me.CheckFileColumn.TrueValue = "1"
        Me.CheckFileColumn.Width = 40
        '
        'FileSizeColumn
        '
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Tan
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.White
        Me.FileSizeColumn.DefaultCellStyle = DataGridViewCellStyle3
        Me.FileSizeColumn.HeaderText = "File Size"
        Me.FileSizeColumn.MaxInputLength = 20
        Me.FileSizeColumn.Name = "FileSizeColumn"
        Me.FileSizeColumn.Width = 88
        '
        'FileDateColumn
        '
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Tan
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.White
        Me.FileDateColumn.DefaultCellStyle = DataGridViewCellStyle4
        Me.FileDateColumn.HeaderText = "Date"
        Me.FileDateColumn.MaxInputLength = 20
        Me.FileDateColumn.MinimumWidth = 100
        Me.FileDateColumn.Name = "FileDateColumn"
        '
        'FilePathColumn
        '
        Me.FilePathColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.Tan
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.White
        Me.FilePathColumn.DefaultCellStyle = DataGridViewCellStyle5
        Me.FilePathColumn.HeaderText = "File Path"
        Me.FilePathColumn.MinimumWidth = 100
        Me.FilePathColumn.Name = "FilePathColumn"
        '
        'labelSearch
        '
        Me.labelSearch.AutoSize = True
        Me.labelSearch.BackColor = System.Drawing.Color.Transparent
        Me.labelSearch.Location = New System.Drawing.Point(9, 8)
        Me.labelSearch.Name = "labelSearch"
        Me.labelSearch.Size = New System.Drawing.Size(65, 13)
        Me.labelSearch.TabIndex = 30
        Me.labelSearch.Text = "Search path"
        '
        'checkInclude
        '
        Me.checkInclude.AutoSize = True
        Me.checkInclude.BackColor = System.Drawing.Color.Transparent
        Me.checkInclude.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.checkInclude.Checked = True
        Me.checkInclude.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkInclude.Location = New System.Drawing.Point(297, 4)
        Me.checkInclude.Name = "checkInclude"
        Me.checkInclude.Size = New System.Drawing.Size(131, 17)
        Me.checkInclude.TabIndex = 29
        Me.checkInclude.Text = "Include Subdirectories"
        Me.checkInclude.UseVisualStyleBackColor = False
        '
        'txtPath
        '
        Me.txtPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPath.Location = New System.Drawing.Point(12, 25)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(448, 20)
        Me.txtPath.TabIndex = 39
        '
        'txtSearchedFiles
        '
        Me.txtSearchedFiles.Location = New System.Drawing.Point(88, 59)
        Me.txtSearchedFiles.Name = "txtSearchedFiles"
        Me.txtSearchedFiles.Size = New System.Drawing.Size(59, 20)
        Me.txtSearchedFiles.TabIndex = 40
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "Searched files"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(159, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "Elapsed time (sec)"
        '
        'txtElapsedTime
        '
        Me.txtElapsedTime.Location = New System.Drawing.Point(252, 59)
        Me.txtElapsedTime.Name = "txtElapsedTime"
        Me.txtElapsedTime.Size = New System.Drawing.Size(64, 20)
        Me.txtElapsedTime.TabIndex = 42
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(557, 453)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtElapsedTime)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSearchedFiles)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.btn_CheckAll)
        Me.Controls.Add(Me.btn_ClearAll)
        Me.Controls.Add(Me.btn_Clean)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Stop)
        Me.Controls.Add(Me.btn_Start)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.dataGridViewFiles)
        Me.Controls.Add(Me.labelSearch)
        Me.Controls.Add(Me.checkInclude)
        Me.MinimumSize = New System.Drawing.Size(437, 394)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Find files"
        CType(Me.dataGridViewFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_CheckAll As System.Windows.Forms.Button
    Friend WithEvents btn_ClearAll As System.Windows.Forms.Button
    Friend WithEvents btn_Clean As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Stop As System.Windows.Forms.Button
    Friend WithEvents btn_Start As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Private WithEvents dataGridViewFiles As System.Windows.Forms.DataGridView
    Private WithEvents PosColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents CheckFileColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents FileSizeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents FileDateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents FilePathColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents labelSearch As System.Windows.Forms.Label
    Private WithEvents checkInclude As System.Windows.Forms.CheckBox
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents txtSearchedFiles As System.Windows.Forms.TextBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtElapsedTime As System.Windows.Forms.TextBox

End Class
