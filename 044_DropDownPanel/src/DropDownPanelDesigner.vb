' Windows Forms designer for DropDownPanel that keeps scrollable-control design-time behaviour and
' adds smart-tag actions, building the action-list collection on first request and returning that
' same collection afterwards.
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design

Public Class DropDownPanelDesigner : Inherits System.Windows.Forms.Design.ScrollableControlDesigner

    'Added the items below in order to work with DesignerActionList
    Private _Lists As DesignerActionListCollection
    Public Overrides ReadOnly Property ActionLists() As DesignerActionListCollection
        Get
            If _Lists Is Nothing Then

                _Lists = New DesignerActionListCollection
                _Lists.Add(New DDPActionList(MyBase.Component))

            End If

            Return _Lists
        End Get
    End Property


End Class
