' Groups a request string, a file path, a command string and a clsHeaderEntries collection; the
' three strings stay Nothing until set.
Option Strict Off
Option Explicit On

Friend Class clsHeader
	
	'local variable(s) to hold property value(s)
	Private mvarParameters As clsHeaderEntries 'local copy
	Private mvarRequest As String 'local copy
	
	Private mvarFilePath As String 'local copy
	Private mvarCommand As String
	
	Public Sub New()
		MyBase.New()
		
		' Created here so Parameters is never Nothing on a fresh object and callers can Add at
		' once; the setter can still replace it or set it to Nothing.
		mvarParameters = New clsHeaderEntries
		
	End Sub
	
	Public Property Request() As String
		Get
			Request = mvarRequest
		End Get
		Set(ByVal Value As String)
			mvarRequest = Value
		End Set
	End Property
	
	Public Property FilePath() As String
		Get
			FilePath = mvarFilePath
		End Get
		Set(ByVal Value As String)
			mvarFilePath = Value
		End Set
	End Property
	
	Public Property Command_Renamed() As String
		Get
			Command_Renamed = mvarCommand
		End Get
		Set(ByVal Value As String)
			mvarCommand = Value
		End Set
	End Property
	
	Public Property Parameters() As clsHeaderEntries
		Get
			Parameters = mvarParameters
		End Get
		Set(ByVal Value As clsHeaderEntries)
			mvarParameters = Value
		End Set
	End Property
	
End Class
