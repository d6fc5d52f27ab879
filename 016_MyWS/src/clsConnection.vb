' Holds one connection's record: a Used flag, a remote address and a Short index, each stored as
' given with no checks.
Option Strict Off
Option Explicit On

Friend Class clsConnection
	
	'local variable(s) to hold property value(s)
	Private mvarUsed As Boolean 'local copy
	
	
	Private mvarRemoteAddress As String 'local copy
	''' <summary>
	''' Short holds -32768 to 32767; with Option Strict Off a larger value assigned here converts
	''' implicitly and throws OverflowException.
	''' </summary>
	Private mvarConnectionIndex As Short 'local copy
	Public Property ConnectionIndex() As Short
		Get
			ConnectionIndex = mvarConnectionIndex
		End Get
		Set(ByVal Value As Short)
			mvarConnectionIndex = Value
		End Set
	End Property
	
	Public Property RemoteAddress() As String
		Get
			RemoteAddress = mvarRemoteAddress
		End Get
		Set(ByVal Value As String)
			mvarRemoteAddress = Value
		End Set
	End Property
	
	Public Property Used() As Boolean
		Get
			Used = mvarUsed
		End Get
		Set(ByVal Value As Boolean)
			mvarUsed = Value
		End Set
	End Property
	
End Class
