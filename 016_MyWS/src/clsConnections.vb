Option Strict Off
Option Explicit On

Friend Class clsConnections
	
	Implements System.Collections.IEnumerable
	
	Private mCol As Collection
	
	''' <summary>
	''' Appends a record and returns it. A non-empty sKey must be unique or Add raises an error, and
	''' keys ignore case.
	''' </summary>
	Public Function Add(ByRef Used As Boolean, ByRef RemoteAddress As String, ByRef ConnectionIndex As Short, Optional ByRef sKey As String = "") As clsConnection
		'create a new object
		Dim objNewMember As clsConnection
		objNewMember = New clsConnection
		
		'set the properties passed into the method
		objNewMember.Used = Used
		objNewMember.RemoteAddress = RemoteAddress
		objNewMember.ConnectionIndex = ConnectionIndex
		
		If Len(sKey) = 0 Then
			mCol.Add(objNewMember)
		Else
			mCol.Add(objNewMember, sKey)
		End If
		
		'return the object created
		Add = objNewMember
		' This clears only the local. The collection and the return value still hold the object.
		objNewMember = Nothing
		
	End Function
	
	''' <summary>
	''' Positions start at 1. An unknown position or key raises an error.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsConnection
		Get
			'used when referencing an element in the collection
			'vntIndexKey contains either the Index or Key to the collection,
			'this is why it is declared as a Variant
			'Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(5)
			Item = mCol.Item(vntIndexKey)
		End Get
	End Property
	
	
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
	''' Removing by position shifts later items down by one.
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
