Public Class GuageTests

    <Fact>
    Public Sub DrawPieAndGuageFromClassDraw()
        Dim f As New Guage.GuageFrm()
        f.Show()
        Try
            ' The pie is drawn once on the screen: a window of the other test project opening over the form
            ' takes it away, so the click is made again (with the form raised) until the pie is seen.
            Dim pie As Color
            For attempt As Integer = 1 To 5
                ScreenPixel(f, 0, 0)
                CType(GetMember(f, "cmdDrawPie"), Button).PerformClick()
                pie = ScreenPixel(f, 170, 70)
                If pie.ToArgb() = Color.Purple.ToArgb() Then Exit For
            Next
            Assert.Equal(Color.Purple.ToArgb(), pie.ToArgb())

            CType(GetMember(f, "cmdDrawGuageFromClass"), Button).PerformClick()
            Dim shown As Bitmap = CType(CType(GetMember(f, "PictureBox1"), PictureBox).Image, Bitmap)
            Assert.Equal(New Size(200, 200), shown.Size)
            Assert.NotEqual(shown.GetPixel(0, 0).ToArgb(), shown.GetPixel(100, 100).ToArgb())
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RemoveNeedleLeavesNoneOfTheDrawnNeedles()
        Dim f As New Guage.GuageFrm()
        f.Show()
        Try
            CType(GetMember(f, "cmdDrawGuageFromClass"), Button).PerformClick()
            CType(GetMember(f, "cmdDrawNeedle"), Button).PerformClick()
            CType(GetMember(f, "cmdRemoveNeedle"), Button).PerformClick()
            Dim shown As Bitmap = CType(CType(GetMember(f, "PictureBox1"), PictureBox).Image, Bitmap)
            For x As Integer = 0 To shown.Width - 1
                For y As Integer = 0 To shown.Height - 1
                    ' The needles were red, blue and green; the gauge itself has none of them.
                    Assert.DoesNotContain(shown.GetPixel(x, y).ToArgb(), {Color.Red.ToArgb(), Color.Blue.ToArgb(), Color.Green.ToArgb()})
                Next
            Next
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CancelledNeedlePercentDrawsNoNeedle()
        Dim f As New Guage.GuageFrm()
        f.Show()
        Try
            ' The box is closed as Cancel would, which gives an empty string.
            Assert.Single(AnswerMessages(Sub() CType(GetMember(f, "cmdDrawNeedle2"), Button).PerformClick()))
        Finally
            f.Close()
        End Try
    End Sub

End Class
