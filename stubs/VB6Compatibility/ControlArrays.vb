' Stand-in for the control arrays of the VB6 compatibility library: only the members the upgraded
' parts call. An array keeps its controls by index and raises their events with the control as sender.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public MustInherit Class BaseControlArray
        Inherits Component
        Implements ISupportInitialize, IEnumerable

        Private ReadOnly items As New SortedDictionary(Of Short, Object)

        Protected Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub SetIndex(ByVal o As Object, ByVal index As Short)
            items(index) = o
            HookUpEvents(o)
        End Sub

        Public Function GetIndex(ByVal o As Object) As Short
            For Each pair As KeyValuePair(Of Short, Object) In items
                If pair.Value Is o Then Return pair.Key
            Next
            Return -1
        End Function

        Protected Function GetItem(ByVal index As Short) As Object
            Return items(index)
        End Function

        Public ReadOnly Property Count() As Integer
            Get
                Return items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.Values.GetEnumerator()
        End Function

        Protected Overridable Sub HookUpEvents(ByVal o As Object)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ButtonArray
        Inherits BaseControlArray
        Public Event Click As EventHandler

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Short) As Button
            Get
                Return CType(GetItem(index), Button)
            End Get
        End Property

        Protected Overrides Sub HookUpEvents(ByVal o As Object)
            ' Only Click is forwarded. The library's ButtonArray also raises the buttons' other
            ' events, with the button as sender.
            AddHandler CType(o, Button).Click, Sub(sender, e) RaiseEvent Click(sender, e)
        End Sub
    End Class

    ''' <summary>
    ''' No default Item property is declared here, unlike the library's ComboBoxArray, so its combo
    ''' boxes cannot be read by index through this array.
    ''' </summary>
    Public Class ComboBoxArray
        Inherits BaseControlArray
        Public Event SelectedIndexChanged As EventHandler

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Protected Overrides Sub HookUpEvents(ByVal o As Object)
            AddHandler CType(o, ComboBox).SelectedIndexChanged, Sub(sender, e) RaiseEvent SelectedIndexChanged(sender, e)
        End Sub
    End Class

    Public Class HScrollBarArray
        Inherits BaseControlArray
        Public Event Scroll As ScrollEventHandler

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Short) As HScrollBar
            Get
                Return CType(GetItem(index), HScrollBar)
            End Get
        End Property

        Protected Overrides Sub HookUpEvents(ByVal o As Object)
            ' Only Scroll is forwarded. The library's HScrollBarArray also raises ValueChanged and
            ' the other scroll bar events.
            AddHandler CType(o, HScrollBar).Scroll, Sub(sender, e) RaiseEvent Scroll(sender, e)
        End Sub
    End Class

    Public Class LabelArray
        Inherits BaseControlArray

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Short) As Label
            Get
                Return CType(GetItem(index), Label)
            End Get
        End Property
    End Class

    Public Class TextBoxArray
        Inherits BaseControlArray

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Short) As TextBox
            Get
                Return CType(GetItem(index), TextBox)
            End Get
        End Property
    End Class

    Public Class RadioButtonArray
        Inherits BaseControlArray

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Short) As RadioButton
            Get
                Return CType(GetItem(index), RadioButton)
            End Get
        End Property
    End Class

    Public Class ProgressBarArray
        Inherits BaseControlArray

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Short) As ProgressBar
            Get
                Return CType(GetItem(index), ProgressBar)
            End Get
        End Property
    End Class

    Public Class PanelArray
        Inherits BaseControlArray

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Short) As Panel
            Get
                Return CType(GetItem(index), Panel)
            End Get
        End Property
    End Class

End Namespace
