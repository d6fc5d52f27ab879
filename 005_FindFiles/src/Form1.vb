' A form for searching a chosen base folder for files whose names match a wildcard pattern and
' listing the matches in a grid with a check column. BasePath and SearchFilePattern are form
' state, set on load, and BasePath can also be changed with the browse button. The start button
' times one synchronous call to FindFiles_WithApi.Find_WithAPI_Recursive with a Stopwatch.
' Find_Begin runs before that call to reset the grid, buttons and the shared stop flag, and
' Find_End runs after it to restore them. MatchFound and ProgressData fill the grid and the
' progress fields.
Imports System.IO
Imports System.Globalization
Imports System.Runtime.InteropServices
Public Class Form1

    Dim BasePath As String
    Dim SearchFilePattern As String


#Region " Form appearance "
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Start-up defaults: the base folder shown in txtPath, and a pattern matching any name
        ' that contains "there". Nothing else in this form sets the pattern.
        BasePath = "C:\Ixlevik\_Works"
        txtPath.Text = BasePath
        SearchFilePattern = "*there*"
    End Sub
    ''' <summary>
    ''' Close is followed by End, which ends the whole process rather than only this form.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
        End
    End Sub
#End Region

#Region " Buttons "

    Private Sub ButtonBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim folderBrowserDialog As New FolderBrowserDialog

        folderBrowserDialog.Description = "Select the base folder"
        ' The dialog opens on the current base folder; cancelling it leaves BasePath and txtPath
        ' unchanged.
        folderBrowserDialog.SelectedPath = BasePath
        If DialogResult.OK = folderBrowserDialog.ShowDialog() Then
            BasePath = folderBrowserDialog.SelectedPath
            txtPath.Text = BasePath
        End If
    End Sub

    Private Sub ButtonStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Stop.Click
        ' This only raises the shared stop flag; Find_Begin sets it back to False before the next
        ' search.
        FindFiles_Native.TimerStopRequested = True
        btn_Stop.Enabled = False
    End Sub

    Private Sub btn_Clean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Clean.Click
        Dim result As String = ""
        Dim ir As Integer = 0
        Dim dr As DataGridViewRow

        For ir = 0 To dataGridViewFiles.Rows.Count - 1
            dr = dataGridViewFiles.Rows(ir)
            If dr IsNot Nothing Then
                ' Column 1 holds the check state as 1 or 0, so ToString gives "1" for checked
                ' rows.
                If dr.Cells(1).Value.ToString = "1" Then
                    result = dr.Cells(4).Value.ToString
                    If File.Exists(result) = True Then
                    End If
                End If
            End If
        Next
        dataGridViewFiles.Rows.Clear()            ' at the end : clear the datagrid
        btn_Clean.Enabled = False
        btn_CheckAll.Visible = False
        btn_ClearAll.Visible = False
    End Sub

    Private Sub btn_ClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ClearAll.Click
        ' Clean all the check in the datagridview
        Dim ir As Integer = 0
        Dim dr As DataGridViewRow

        For ir = 0 To dataGridViewFiles.Rows.Count - 1
            dr = dataGridViewFiles.Rows(ir)
            If dr IsNot Nothing Then
                dr.Cells(1).Value = 0
            End If
        Next
    End Sub

    Private Sub btn_CheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CheckAll.Click
        ' Check all rows in the datagridview
        Dim ir As Integer = 0
        Dim dr As DataGridViewRow

        For ir = 0 To dataGridViewFiles.Rows.Count - 1
            dr = dataGridViewFiles.Rows(ir)
            If dr IsNot Nothing Then
                dr.Cells(1).Value = 1
            End If
        Next
    End Sub

#End Region

#Region " General "

    Private Sub Find_Begin()
        btn_Start.Enabled = False
        btn_Stop.Enabled = True
        btn_Clean.Enabled = False
        btn_CheckAll.Visible = False
        btn_ClearAll.Visible = False
        dataGridViewFiles.Rows.Clear()
        dataGridViewFiles.Refresh()
        FindFiles_Native.TimerStopRequested = False
    End Sub
    Private Sub Find_End()
        ' ProgressData overwrites txtPath with the folder being searched, so the base folder is
        ' shown again here.
        txtPath.Text = BasePath
        btn_Start.Enabled = True
        btn_Stop.Enabled = False
        ' Clean, CheckAll and ClearAll are offered only when the search added at least one row.
        If (dataGridViewFiles.Rows.Count > 0) Then
            btn_Clean.Enabled = True
            btn_CheckAll.Visible = True
            btn_ClearAll.Visible = True
        Else
            btn_Clean.Enabled = False
            btn_CheckAll.Visible = False
            btn_ClearAll.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Declared Friend, so code elsewhere in the assembly can append one grid row per matched file.
    ''' </summary>
    Friend Sub MatchFound(ByVal fi As FileInfo)
        Dim n As Integer, dr As DataGridViewRow

        n = dataGridViewFiles.Rows.Add()
        dr = dataGridViewFiles.Rows(n)

        ' Rows.Add returns a zero-based index, so the first match is numbered 1.
        dr.Cells(0).Value = (n + 1).ToString
        ' New matches start checked, with the same value btn_CheckAll writes.
        dr.Cells(1).Value = 1
        ' The size is shown with group separators, left-aligned in 14 characters: 1234567 bytes
        ' gives "1,234,567" plus five spaces under a culture that uses commas.
        dr.Cells(2).Value = String.Format("{0,-14:#,##0}", fi.Length)
        ' The last write time is shown as a short date, right-aligned in 12 characters.
        dr.Cells(3).Value = String.Format("{0,12:d}", fi.LastWriteTime)
        dr.Cells(4).Value = fi.FullName
    End Sub

    Friend Sub ProgressData(ByVal dir As String, ByVal nFiles As Integer)
        txtPath.Text = dir
        txtSearchedFiles.Text = nFiles.ToString
    End Sub

#End Region

#Region " 4 Find procedures "

    Private Sub ButtonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Start.Click
        Dim sw As New Stopwatch()
        sw.Start()
        txtElapsedTime.Text = ""
        ' The search runs synchronously on the UI thread, so the form is repainted first to show
        ' the cleared time.
        Me.Refresh()
        Find_Begin()
        Call FindFiles_WithApi.Find_WithAPI_Recursive(BasePath, SearchFilePattern)
        Find_End()
        sw.Stop()
        ' The invariant culture keeps a point as the decimal separator: 2.3456 seconds shows as
        ' "2.346".
        txtElapsedTime.Text = sw.Elapsed.TotalSeconds.ToString("0.000", CultureInfo.InvariantCulture)
    End Sub

#End Region

End Class
