Option Strict Off
Option Explicit On

Friend Class clsHeaderEntries

    Implements System.Collections.IEnumerable

    Private mCol As Collection

    ''' <summary>
    ''' Appends an entry and returns it. Entries keep the order they were added in, so repeated
    ''' header names stay separate.
    ''' </summary>
    Public Function Add(ByRef HeaderName As String, ByRef HeaderValue As String, Optional ByRef sKey As String = "") As clsHeaderEntry
        'create a new object
        Dim objNewMember As clsHeaderEntry
        objNewMember = New clsHeaderEntry

        'set the properties passed into the method
        objNewMember.HeaderName = HeaderName
        objNewMember.HeaderValue = HeaderValue


        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember)
        End If

        'return the object created
        Add = objNewMember
        ' This clears only the local. The collection and the return value still hold the entry.
        objNewMember = Nothing


    End Function

    ''' <summary>
    ''' Positions start at 1. An index outside 1 to Count raises an error.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsHeaderEntry
        Get
            'used when referencing an element in the collection
            'vntIndexKey contains either the Index or Key to the collection,
            'this is why it is declared as a Variant
            'Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(5)
            Item = mCol.Item(vntIndexKey)
        End Get
    End Property


    ''' <summary>
    ''' Zero until Add is called.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            'used when retrieving the number of elements in the
            'collection. Syntax: Debug.Print x.Count
            Count = mCol.Count()
        End Get
    End Property



    Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator
    End Function



    ''' <summary>
    ''' Removing shifts later entries down by one position. Loops that remove by position should run
    ''' from Count down to 1.
    ''' </summary>
    Public Sub Remove(ByRef vntIndexKey As Object)
        'used when removing an element from the collection
        'vntIndexKey contains either the Index or Key, which is why
        'it is declared as a Variant
        'Syntax: x.Remove(xyz)

        mCol.Remove(vntIndexKey)
    End Sub


    Private Sub Class_Initialize_Renamed()
        'creates the collection when this class is created
        mCol = New Collection
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub


    Private Sub Class_Terminate_Renamed()
        'destroys collection when this class is terminated
        mCol = Nothing
    End Sub
End Class
