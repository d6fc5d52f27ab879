' Holds one header as a name and value pair, both plain strings stored as given and Nothing until
' set.
Option Strict Off
Option Explicit On

Friend Class clsHeaderEntry
	'local variable(s) to hold property value(s)
	Private mvarHeaderName As String 'local copy
	Private mvarHeaderValue As String 'local copy
	Public Property HeaderValue() As String
		Get
			HeaderValue = mvarHeaderValue
		End Get
		Set(ByVal Value As String)
			mvarHeaderValue = Value
		End Set
	End Property



	Public Property HeaderName() As String
		Get
			HeaderName = mvarHeaderName
		End Get
		Set(ByVal Value As String)
			mvarHeaderName = Value
		End Set
	End Property



End Class
