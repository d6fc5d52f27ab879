Imports System.Reflection
Imports CustomControlsLib

''' <summary>Presses and releases the mouse on 029's controls as a user's click would.</summary>
Friend Module ButtonClicks

    ''' <summary>
    ''' These flags also reach protected and private instance members, so the tests can call
    ''' MyButton's OnMouseDown and OnMouseUp directly with no window taking real input.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>
    ''' Reads a property by name, public or not, and casts its value to T; if no property has that
    ''' name, GetProperty returns Nothing and the GetValue call then throws.
    ''' </summary>
    Function Field(Of T)(ByVal target As Object, ByVal name As String) As T
        Return CType(target.GetType().GetProperty(name, Flags).GetValue(target, Nothing), T)
    End Function

    Sub Press(ByVal b As MyButton, ByVal pt As Point)
        ' Builds one left-button press at pt, in the button's client coordinates, and hands it to
        ' the protected handler.
        GetType(MyButton).GetMethod("OnMouseDown", Flags).Invoke(b, {New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0)})
    End Sub

    Sub Release(ByVal b As MyButton, ByVal pt As Point)
        GetType(MyButton).GetMethod("OnMouseUp", Flags).Invoke(b, {New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0)})
    End Sub

    ''' <summary>The middle of the drawn shape (the control less its Padding).</summary>
    Function Centre(ByVal b As MyButton) As Point
        ' Example: a 60x40 button with no Padding gives (30, 20); with Padding 5 all round it
        ' gives (5 + 50 \ 2, 5 + 30 \ 2), which is also (30, 20); odd sizes round down.
        Return New Point(b.Padding.Left + (b.Width - b.Padding.Horizontal) \ 2, b.Padding.Top + (b.Height - b.Padding.Vertical) \ 2)
    End Function

    Sub ClickShapeAt(ByVal b As MyButton, ByVal pt As Point)
        ' Press comes before release at the same point, in the order a real click produces.
        Press(b, pt)
        Release(b, pt)
    End Sub

    Sub ClickShape(ByVal b As MyButton)
        ClickShapeAt(b, Centre(b))
    End Sub

    Function Pixel(ByVal c As Control, ByVal x As Integer, ByVal y As Integer) As Color
        Using bmp As New Bitmap(c.Width, c.Height)
            ' Renders the whole control off screen, so no visible window is needed; x and y must
            ' lie inside the control's size or GetPixel throws.
            c.DrawToBitmap(bmp, New Rectangle(0, 0, c.Width, c.Height))
            Return bmp.GetPixel(x, y)
        End Using
    End Function

End Module

Public Class CustomControlsTests

    <Fact>
    Public Sub ClickCountsOnlyInsideTheShapeAndTogglesACheckButton()
        Using b As New MyButton With {.Size = New Size(60, 40), .Shape = MyButton.eShape.Ellipse, .CheckButton = True}
            Dim clicks, changes As Integer
            AddHandler b.ClickButtonArea, Sub(s, e) clicks += 1
            AddHandler b.CheckedChanged, Sub(s, e) changes += 1
            ' Point (2, 2) is inside the 60x40 rectangle but outside the ellipse drawn in it, so
            ' the click must not count.
            ClickShapeAt(b, New Point(2, 2))
            Assert.Equal(0, clicks)
            ClickShape(b)
            Assert.Equal(1, clicks)
            Assert.True(b.Checked)
            ClickShape(b)
            Assert.False(b.Checked)
            ' Each toggle raises CheckedChanged once: on, then off, makes two.
            Assert.Equal(2, changes)
        End Using
    End Sub

    <Fact>
    Public Sub NumericBoxLimitsRoundsAndSteps()
        Using t As New MyTextBox With {.MinValue = -1, .MaxValue = 50, .Decimals = 2, .ArrowsIncrement = 1}
            t.NumericValue = 3.14159
            ' With Decimals 2, the value 3.14159 is shown as "3.14".
            Assert.Equal("3.14", t.Text)
            t.NumericValue = 99
            ' 99 is above MaxValue, so it is held at 50.
            Assert.Equal(50.0, t.NumericValue)
            t.Text = "-7"
            ' Typed text is only checked when focus leaves, so the -7 below MinValue becomes -1
            ' here.
            GetType(MyTextBox).GetMethod("OnLostFocus", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(t, {EventArgs.Empty})
            Assert.Equal(-1, t.NumericValueInteger)
            GetType(MyTextBox).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(t, {New KeyEventArgs(Keys.Up)})
            ' The Up arrow adds ArrowsIncrement 1 to -1, and the result 0 is shown with two
            ' decimals.
            Assert.Equal("0.00", t.Text)
            t.RoundingStep = 0.5
            t.NumericValue = 7.3
            ' With a step of 0.5, 7.3 goes to the nearer multiple: 7.5 is 0.2 away and 7.0 is 0.3
            ' away.
            Assert.Equal(7.5, t.NumericValue)
        End Using
    End Sub

End Class
