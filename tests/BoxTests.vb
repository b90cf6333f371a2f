''' <summary>
''' Checks that Mygroupbox and MyPanel draw their second border only when Borderline is 2, and that
''' Borderline keeps its old value when set outside 1 to 2. The shared helper takes the box as
''' Object, so its property calls are late-bound and one check serves both types.
''' </summary>
Public Class BoxTests
    Private ReadOnly Inner As Color = Color.FromArgb(220, 20, 20), Outer As Color = Color.FromArgb(20, 20, 220)

    Private Sub PaintsSecondBorderOnlyWithBorderline2(ByVal box As Object)
        box.BorderColor = Inner
        box.BorderColor2 = Outer
        box.Size = New Size(200, 120)
        Using form As Form = ShowOnForm(box)
            ' Column 1 carries BorderColor, and column 0 must not carry BorderColor2 while
            ' Borderline has its default value.
            Assert.Equal(Inner, Pixel(box, 1, 60))
            Assert.NotEqual(Outer, Pixel(box, 0, 60))
            box.Borderline = 2
            box.Invalidate()
            Pump(200)
            Assert.Equal(Inner, Pixel(box, 1, 60))
            ' Once Borderline is 2 and the box has repainted, column 0 shows BorderColor2 while
            ' column 1 keeps BorderColor.
            Assert.Equal(Outer, Pixel(box, 0, 60))
        End Using
    End Sub

    <Fact>
    Sub GroupboxPaintsSecondBorderOnlyWithBorderline2()
        PaintsSecondBorderOnlyWithBorderline2(New Mygroupbox With {.Text = "Group"})
    End Sub

    <Fact>
    Sub PanelPaintsSecondBorderOnlyWithBorderline2()
        PaintsSecondBorderOnlyWithBorderline2(New MyPanel)
    End Sub

    <Fact>
    Sub BorderlineIgnoresValuesOutsideOneToTwo()
        For Each box As Object In New Control() {New Mygroupbox, New MyPanel}
            box.Borderline = 2
            ' Setting 3 and then 0 must both leave the earlier value 2 in place.
            box.Borderline = 3
            Assert.Equal(2, box.Borderline)
            box.Borderline = 0
            Assert.Equal(2, box.Borderline)
        Next
    End Sub
End Class
