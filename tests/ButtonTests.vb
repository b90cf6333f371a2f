''' <summary>
''' Checks the painting and behaviour of MATRIXButton and matrixprintButton. It covers the fill on
''' first paint, the colours for each mouse and focus state, the clip region for a shape style, the
''' PNG that print writes, the order of change events, and how alphas and images are limited. Each
''' test puts the controls on a real form through ShowOnForm and reads screen pixels, so the window
''' must be visible and not covered.
''' </summary>
Public Class ButtonTests
    <Fact>
    Sub FirstPaintShowsTheNormalFill()
        Dim buttons() As Control = {New MATRIXButton, New matrixprintButton With {.Top = 100}}
        Using form As Form = ShowOnForm(buttons)
            For Each b As Control In buttons
                ' A pixel 10 pixels in from the left at half the height must be a grey, with R, G
                ' and B equal and R between 192 and 243.
                Dim c As Color = Pixel(b, 10, b.Height \ 2)
                Assert.InRange(c.R, 192, 243)
                Assert.Equal(c.R, c.G)
                Assert.Equal(c.R, c.B)
            Next
        End Using
    End Sub

    <Fact>
    Sub EachStatePaintsTheColoursThatAreSet()
        Dim normal As Color = Color.FromArgb(30, 120, 200), moving As Color = Color.FromArgb(200, 120, 30)
        Dim down As Color = Color.FromArgb(30, 160, 60), hover As Color = Color.FromArgb(160, 30, 160), active As Color = Color.FromArgb(200, 200, 0)
        For Each b As Object In New Control() {New MATRIXButton, New matrixprintButton}
            ' Tip2 is set first, and the test expects every colour set below to appear in that
            ' state.
            b.VievState = VState.Tip2
            b.Movenormal1 = normal : b.Movenormal2 = normal : b.MoveColor1 = moving : b.MoveColor2 = moving
            b.Movedown1 = down : b.Movedown2 = down
            ' Both alphas are 255, so the hover and active colours paint opaque and an exact pixel
            ' match is possible.
            b.HoverColor = hover : b.HoverAlpha = 255 : b.ActiveColor = active : b.ActiveAlpha = 255
            Using form As Form = ShowOnForm(b)
                Assert.Equal(normal, Pixel(b, 10, 10))
                ' Calls the protected OnEnter directly, and the active colour is then expected
                ' near the left edge at (3,20).
                Raise(b, "OnEnter", EventArgs.Empty)
                Assert.Equal(active, Pixel(b, 3, 20))
                ' After a mouse move, the fill at (10,10) changes to the moving colour and the
                ' edge pixel changes from active to hover.
                Raise(b, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0))
                Assert.Equal(moving, Pixel(b, 10, 10))
                Assert.Equal(hover, Pixel(b, 3, 20))
                Raise(b, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                Assert.Equal(down, Pixel(b, 10, 10))
            End Using
        Next
    End Sub

    <Fact>
    Sub RegionFollowsShapeStyle()
        Dim b As New MATRIXButton With {.ShapeStyle = Style.Cricle}
        Using form As Form = ShowOnForm(b)
            ' With the Cricle shape, the corner pixel (1,1) falls outside the region and the
            ' centre falls inside it.
            Assert.False(b.Region.IsVisible(1, 1))
            Assert.True(b.Region.IsVisible(b.Width \ 2, b.Height \ 2))
        End Using
    End Sub

    <Fact>
    Sub PrintWritesAPngOfTheControlsSizeNamedAfterCaptionAndTellsWhetherItSaved()
        ' A fresh random temp folder becomes the current directory, and the Finally block puts the
        ' old directory back and removes the folder.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        Dim before As String = Environment.CurrentDirectory
        IO.Directory.CreateDirectory(folder)
        Environment.CurrentDirectory = folder
        Try
            Dim b As New matrixprintButton With {.Caption = "Test", .btnimage = New Bitmap(8, 8), .Image = SystemIcons.Information.ToBitmap, .Size = New Size(120, 50)}
            ' This button has no images set, and print must still return True for it.
            Dim plain As New matrixprintButton With {.Caption = "Plain", .Top = 60}
            Using form As Form = ShowOnForm(b, plain)
                Assert.True(b.print())
                Assert.True(plain.print())
                Using png As New Bitmap("D:\Belgelerim\Desktop\COOL SENDER 3.0\ToolBarPicassaTest.png")
                    Assert.Equal(New Size(120, 50), png.Size)
                End Using
                Assert.True(IO.File.Exists("D:\Belgelerim\Desktop\COOL SENDER 3.0\ToolBarPicassaPlain.png"))
                IO.Directory.Delete(folder, True)
                ' Once the folder has been deleted, print is expected to return False.
                Assert.False(b.print())
            End Using
        Finally
            Environment.CurrentDirectory = before
            If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Sub ResizeTextAndForeColorChangesReachTheirEvents()
        Dim b As New MATRIXButton, raised As String = ""
        AddHandler b.Resize, Sub() raised &= "Resize "
        AddHandler b.TextChanged, Sub() raised &= "Text "
        AddHandler b.ForeColorChanged, Sub() raised &= "ForeColor"
        ' The assignments run in the order of the expected string, and a change to Caption must
        ' raise TextChanged.
        b.Width = 100 : b.Caption = "New" : b.ForeColor = Color.Red
        Assert.Equal("Resize Text ForeColor", raised)
    End Sub

    <Fact>
    Sub AlphasAreClampedAndOversizedImagesCappedPerAxis()
        For Each b As Object In New Control() {New MATRIXButton, New matrixprintButton}
            ' The value 300 is clamped to 255 and -5 to 0, for both alphas.
            b.HoverAlpha = 300 : b.ActiveAlpha = 300
            Assert.Equal(New Integer() {255, 255}, New Integer() {b.HoverAlpha, b.ActiveAlpha})
            b.HoverAlpha = -5 : b.ActiveAlpha = -5
            Assert.Equal(New Integer() {0, 0}, New Integer() {b.HoverAlpha, b.ActiveAlpha})
            b.Image = New Bitmap(200, 40)
            ' A 200 by 40 image becomes 176 by 40, so only the width is capped and the height of
            ' 40 is kept.
            Assert.Equal(New Size(176, 40), b.Image.Size)
            Dim small As New Bitmap(16, 16)
            b.Image = small
            ' An image that is within the limits is kept as the same instance.
            Assert.Same(small, b.Image)
        Next
    End Sub
End Class
