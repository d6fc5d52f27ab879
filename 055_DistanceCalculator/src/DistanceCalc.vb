Imports Microsoft.VisualBasic.Compatibility

Friend Class DistanceCalc
	Inherits System.Windows.Forms.Form
	
	Const r2d As Double = 57.2957795131
	
	''' <summary>
	''' Angles go in as radians, and the azimuths and distance come back through the ByRef
	''' arguments.
	''' </summary>
	Private Declare Sub geo_inverse Lib "GEO32.dll" (ByVal spheroid As Integer, ByVal glat1 As Double, ByVal glon1 As Double, ByVal glat2 As Double, ByVal glon2 As Double, ByRef fazimuth As Double, ByRef bazimuth As Double, ByRef Distance As Double)
	
	
	Private Function DegreeToRadians(ByRef x As Double) As Double
		Dim Result As Double
		
		Result = x / r2d
		
		
		
		' Wraps once into [-pi, pi). For example, 190 degrees gives 3.316 - 6.283 = -2.967
		' radians, which is -170 degrees.
		If Result >= System.Math.PI Then
			Result = Result - (2 * System.Math.PI)
		ElseIf Result < - System.Math.PI Then 
			Result = Result + (2 * System.Math.PI)
		End If
		
		DegreeToRadians = Result
		
	End Function
	
	
	Private Function GetDistanceInMeters(ByVal StartX As Double, ByVal StartY As Double, ByVal EndX As Double, ByVal EndY As Double) As Double
		Dim lat2, lon2, lat1, lon1 As Double
		Dim backcourse, course As Double  'back and forward azimuths
		Dim result As Double  'result in meters
		
		lon1 = DegreeToRadians(StartX)
		lat1 = DegreeToRadians(StartY)
		lon2 = DegreeToRadians(EndX)
		lat2 = DegreeToRadians(EndY)
		
		' When all four values are zero, this returns 0 without calling the library.
		If lon1 = 0 And lon2 = 0 And lat1 = 0 And lat2 = 0 Then
			GetDistanceInMeters = 0
		Else
			' StartX carries latitude from the click handler, so lon1 holds latitude and reaches
			' glat1. The swapped names cancel out, and renaming only one side would swap the axes.
			geo_inverse(3, lon1, lat1, lon2, lat2, course, backcourse, result)
			GetDistanceInMeters = result
		End If
		
	End Function
	
	
	Private Sub btnCalculate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCalculate.Click
		
		Dim strDistInMeters As Double
		Dim strDistInMetersRounded As Double
		Dim intDistInKm As Double
		Dim intDistInYds As Double
		Dim intDistInMiles As Double
		
		'call the distance function
		Try
			strDistInMeters = GetDistanceInMeters(CDbl(txtLatStart.Text), CDbl(txtLonStart.Text), CDbl(txtLatEnd.Text), CDbl(txtLonEnd.Text))
		Catch ex As InvalidCastException
			lblResult.Text = "Please enter numeric coordinates."
			Exit Sub
		End Try
		'change the label result text
		lblResult.Text = "Distance: " & CStr(CInt(strDistInMeters)) & " meters"
		'round the results (in meters)
		strDistInMetersRounded = CInt(strDistInMeters)
		'convert the results (rounded, of course)
		intDistInKm = strDistInMetersRounded / 1000 'convert to kilometers
		' One yard is 0.9144 meters, so 1000 meters gives 1093.61 yards.
		intDistInYds = strDistInMetersRounded / 0.9144 'convert to yards
		intDistInMiles = intDistInKm * 0.6214 'convert to miles
		'Set the result to display the distance in meters, kilometers, yards, and miles
		lblResult.Text = CStr(strDistInMetersRounded) & " meters" & vbCrLf & VB6.Format(intDistInKm, "#.##") & " kilometers" & vbCrLf & VB6.Format(intDistInYds, "#.##") & " yards" & vbCrLf & VB6.Format(intDistInMiles, "#.##") & " miles"
		
	End Sub
End Class
