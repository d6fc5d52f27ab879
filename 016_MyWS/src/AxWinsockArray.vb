Option Strict Off
Option Explicit On

''' <summary>
''' The upgrade's control array of Winsock controls (VB6's sckServer(Index)): it raises each
''' element's events with the element as sender, and Load adds an element at a new index.
''' </summary>
Public Class AxWinsockArray
    Inherits Microsoft.VisualBasic.Compatibility.VB6.BaseControlArray

    Public Event CloseEvent As System.EventHandler
    Public Event ConnectionRequest As AxMSWinsockLib.DMSWinsockControlEvents_ConnectionRequestEventHandler
    Public Event DataArrival As AxMSWinsockLib.DMSWinsockControlEvents_DataArrivalEventHandler
    Public Event SendComplete As System.EventHandler

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New(container)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Short) As AxMSWinsockLib.AxWinsock
        Get
            Return GetItem(index)
        End Get
    End Property

    Public Sub Load(ByVal index As Short)
        SetIndex(New AxMSWinsockLib.AxWinsock, index)
    End Sub

    Protected Overrides Sub HookUpEvents(ByVal o As Object)
        Dim sck As AxMSWinsockLib.AxWinsock = o
        AddHandler sck.CloseEvent, Sub(sender, e) RaiseEvent CloseEvent(sender, e)
        AddHandler sck.ConnectionRequest, Sub(sender, e) RaiseEvent ConnectionRequest(sender, e)
        AddHandler sck.DataArrival, Sub(sender, e) RaiseEvent DataArrival(sender, e)
        AddHandler sck.SendComplete, Sub(sender, e) RaiseEvent SendComplete(sender, e)
    End Sub
End Class
