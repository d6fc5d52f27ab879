Imports System.ComponentModel
Imports System.ComponentModel.Design

''' <summary>
''' The smart-tag list of DropDownPanelDesigner: the panel's open state and sizes, set through the
''' component's property descriptors so the designer records each change.
''' </summary>
Public Class DDPActionList : Inherits DesignerActionList

    ''' <summary>
    ''' The cast panel, read directly by the getters; the setters reach it only through its property
    ''' descriptors.
    ''' </summary>
    Private ddp As DropDownPanel

    Public Sub New(ByVal component As IComponent)
        MyBase.New(component)
        ' CType throws InvalidCastException for any other component, so this list serves only a
        ' DropDownPanel.
        ddp = CType(component, DropDownPanel)
    End Sub

    Private Sub SetValue(ByVal name As String, ByVal value As Object)
        ' Setting through the PropertyDescriptor instead of assigning ddp's property lets the
        ' designer host see the change, so it can be undone and is written to the form's code. A
        ' name with no matching property gives Nothing from the indexer, and the call then throws.
        TypeDescriptor.GetProperties(ddp)(name).SetValue(ddp, value)
    End Sub

    Public Property IsOpen() As Boolean
        Get
            Return ddp.IsOpen
        End Get
        Set(ByVal value As Boolean)
            SetValue("IsOpen", value)
        End Set
    End Property

    Public Property HeaderWidth() As Integer
        Get
            Return ddp.HeaderWidth
        End Get
        Set(ByVal value As Integer)
            SetValue("HeaderWidth", value)
        End Set
    End Property

    Public Property PanelSize() As Size
        Get
            Return ddp.PanelSize
        End Get
        Set(ByVal value As Size)
            SetValue("PanelSize", value)
        End Set
    End Property

    ''' <summary>
    ''' Each item's first argument must match a property name of this class, because the smart-tag
    ''' panel binds to it by that name. The shared third argument puts all three items under one
    ''' heading.
    ''' </summary>
    Public Overrides Function GetSortedActionItems() As DesignerActionItemCollection
        Dim items As New DesignerActionItemCollection
        items.Add(New DesignerActionPropertyItem("IsOpen", "Open", "Appearance DropDown"))
        items.Add(New DesignerActionPropertyItem("HeaderWidth", "Header Width", "Appearance DropDown"))
        items.Add(New DesignerActionPropertyItem("PanelSize", "Panel Size", "Appearance DropDown"))
        Return items
    End Function

End Class
