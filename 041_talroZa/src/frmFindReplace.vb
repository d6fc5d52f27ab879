''' <summary>
''' The Find and the Replace dialog of a talroZa editor (OwnerCodeBox). It searches from just after
''' its last match, wraps to the top once, and selects each match in the editor.
''' </summary>
Public Class frmFindReplace

    Enum DialogTypeValue
        Find
        Replace
    End Enum

    Private m_DialogType As DialogTypeValue
    Private NextStart As Integer

    Public OwnerCodeBox As talroZa

    ''' <summary>
    ''' Find shows txtFind only; Replace shows txtFindWhat, the replacement and its buttons.
    ''' </summary>
    Public Property DialogType() As DialogTypeValue
        Get
            Return m_DialogType
        End Get
        Set(ByVal value As DialogTypeValue)
            m_DialogType = value
            Dim IsReplace As Boolean = (value = DialogTypeValue.Replace)
            txtFind.Visible = Not IsReplace
            txtFindWhat.Visible = IsReplace
            lblReplace.Visible = IsReplace
            txtReplaceWith.Visible = IsReplace
            btnReplace.Visible = IsReplace
            btnReplaceAll.Visible = IsReplace
            Me.Text = value.ToString
        End Set
    End Property

    Private ReadOnly Property FindWhat() As String
        Get
            Return IIf(m_DialogType = DialogTypeValue.Find, txtFind.Text, txtFindWhat.Text)
        End Get
    End Property

    Private ReadOnly Property Options() As RichTextBoxFinds
        Get
            Return IIf(chkMatchCase.Checked, RichTextBoxFinds.MatchCase, 0) Or IIf(chkWholeWord.Checked, RichTextBoxFinds.WholeWord, 0)
        End Get
    End Property

    ''' <summary>
    ''' Selects the next match; False when the text holds none.
    ''' </summary>
    Friend Function FindNext() As Boolean
        If FindWhat = "" Then Return False
        If NextStart > OwnerCodeBox.Text.Length Then NextStart = 0
        Dim Found As Integer = OwnerCodeBox.Find(FindWhat, NextStart, Options)
        If Found < 0 AndAlso NextStart > 0 Then Found = OwnerCodeBox.Find(FindWhat, 0, Options)
        If Found < 0 Then Return False
        OwnerCodeBox.SelectText(Found, FindWhat.Length)
        NextStart = Found + FindWhat.Length
        Return True
    End Function

    ''' <summary>
    ''' Replaces the selected match, if one is selected, and selects the next.
    ''' </summary>
    Friend Function ReplaceNext() As Boolean
        If OwnerCodeBox.SelectedText <> "" AndAlso String.Compare(OwnerCodeBox.SelectedText, FindWhat, Not chkMatchCase.Checked) = 0 Then
            NextStart = NextStart - FindWhat.Length
            OwnerCodeBox.SelectedText = txtReplaceWith.Text
            NextStart = NextStart + txtReplaceWith.Text.Length
        End If
        Return FindNext()
    End Function

    ''' <summary>
    ''' Replaces every match from the top; returns how many.
    ''' </summary>
    Friend Function ReplaceAll() As Integer
        Dim Count As Integer
        Dim Found As Integer
        If FindWhat = "" Then Return 0
        NextStart = 0
        Do While NextStart <= OwnerCodeBox.Text.Length
            Found = OwnerCodeBox.Find(FindWhat, NextStart, Options)
            If Found < 0 Then Exit Do
            OwnerCodeBox.SelectText(Found, FindWhat.Length)
            OwnerCodeBox.SelectedText = txtReplaceWith.Text
            NextStart = Found + txtReplaceWith.Text.Length
            Count = Count + 1
        Loop
        Return Count
    End Function

    Private Sub NotFound()
        MessageBox.Show("Cannot find """ & FindWhat & """", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnFindNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindNext.Click
        If Not FindNext() Then NotFound()
    End Sub

    Private Sub btnReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplace.Click
        If Not ReplaceNext() Then NotFound()
    End Sub

    Private Sub btnReplaceAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplaceAll.Click
        MessageBox.Show(ReplaceAll() & " occurrence(s) replaced.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
