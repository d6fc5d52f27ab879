''' <summary>
''' Loads the DistanceCalc form by name from the DistanceCalculator assembly and creates it, even
''' through a non-public constructor, then presses Calculate three times. With the form's starting
''' coordinates, the label shows four lines joined by CRLF: the distance in meters, kilometers,
''' yards and miles. With all four boxes at 0 it starts with "0 meters". With a non-numeric latitude
''' it shows only the prompt for numeric coordinates.
''' </summary>
Public Class DistanceCalculatorTests

    <Fact>
    Public Sub CalculateShowsTheDistanceInFourUnits()
        Dim t As Type = Reflection.Assembly.Load("DistanceCalculator").GetType("DistanceCalculator.DistanceCalc")
        Dim f As Form = CType(Activator.CreateInstance(t, True), Form)
        f.Show()
        Try
            CType(f.Controls("btnCalculate"), Button).PerformClick()
            Assert.Equal("579253 meters" & vbCrLf & "579.25 kilometers" & vbCrLf & "633478.78 yards" & vbCrLf & "359.95 miles", f.Controls("lblResult").Text)
            For Each box As String In New String() {"txtLatStart", "txtLonStart", "txtLatEnd", "txtLonEnd"}
                f.Controls(box).Text = "0"
            Next
            CType(f.Controls("btnCalculate"), Button).PerformClick()
            Assert.StartsWith("0 meters", f.Controls("lblResult").Text)
            f.Controls("txtLatStart").Text = "north"
            CType(f.Controls("btnCalculate"), Button).PerformClick()
            Assert.Equal("Please enter numeric coordinates.", f.Controls("lblResult").Text)
        Finally
            f.Close()
        End Try
    End Sub

End Class
