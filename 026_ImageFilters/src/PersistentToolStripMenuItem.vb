''' <summary>
''' A menu item whose click leaves its drop-down open, so several options (e.g. Bold and Italic)
''' can be ticked in one visit. CheckOnClick ticks it before its Click handlers run.
''' </summary>
<System.ComponentModel.DesignerCategory("")>
Public Class PersistentToolStripMenuItem
    Inherits ToolStripMenuItem

    Private mc_Owner As ToolStrip
    Private mc_InClick As Boolean
    Private mc_Clicked As Boolean

    ''' <summary>
    ''' While the click and its mouse-up run, the item counts as a drop-down, which menus do not
    ''' close for.
    ''' </summary>
    Public Overrides ReadOnly Property HasDropDownItems() As Boolean
        Get
            Return mc_InClick OrElse MyBase.HasDropDownItems
        End Get
    End Property

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        Dim checkOnClick As Boolean = Me.CheckOnClick
        If checkOnClick Then Me.Checked = Not Me.Checked
        Me.CheckOnClick = False
        mc_InClick = True
        mc_Clicked = True
        Try
            MyBase.OnClick(e)
        Finally
            mc_InClick = False
            Me.CheckOnClick = checkOnClick
        End Try
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        mc_InClick = True
        Try
            MyBase.OnMouseUp(e)
        Finally
            mc_InClick = False
        End Try
    End Sub

    ' A menu that closes after the click (ItemClicked) is kept open for this item's click.
    Protected Overrides Sub OnOwnerChanged(ByVal e As EventArgs)
        Dim dropDown As ToolStripDropDown = TryCast(mc_Owner, ToolStripDropDown)
        If dropDown IsNot Nothing Then RemoveHandler dropDown.Closing, AddressOf Owner_Closing
        mc_Owner = Me.Owner
        dropDown = TryCast(mc_Owner, ToolStripDropDown)
        If dropDown IsNot Nothing Then AddHandler dropDown.Closing, AddressOf Owner_Closing
        MyBase.OnOwnerChanged(e)
    End Sub

    Private Sub Owner_Closing(ByVal sender As Object, ByVal e As ToolStripDropDownClosingEventArgs)
        If mc_Clicked AndAlso e.CloseReason = ToolStripDropDownCloseReason.ItemClicked Then e.Cancel = True
        mc_Clicked = False
    End Sub

End Class
