''' <summary>
''' Checks that the Framework display manager fills the selected tab with the tab_Sel colours and
''' every other tab with the tab_cap colours, and that the two swap when SelectedIndex changes.
''' </summary>
Public Class TabTests
    <Fact>
    Sub FrameworkPaintsTheSelectedTabInItsSelColours()
        Dim cap As Color = Color.FromArgb(20, 20, 220), sel As Color = Color.FromArgb(220, 20, 20)
        Dim tabs As New CustomTabControl With {.DisplayManager = CustomTabControl.TabControlDisplayManager.Framework, .Size = New Size(300, 200),
            .tab_cap_color1 = cap, .tab_cap_color2 = cap, .tab_Sel_color1 = sel, .tab_Sel_color2 = sel}
        tabs.TabPages.Add("one")
        tabs.TabPages.Add("two")
        Using form As Form = ShowOnForm(tabs)
            Assert.Equal(sel, TabPixel(tabs, 0))
            Assert.Equal(cap, TabPixel(tabs, 1))
            tabs.SelectedIndex = 1
            ' Pump lets the tab strip repaint after the selection changes.
            Pump(200)
            Assert.Equal(cap, TabPixel(tabs, 0))
            Assert.Equal(sel, TabPixel(tabs, 1))
        End Using
    End Sub

    Private Function TabPixel(ByVal tabs As CustomTabControl, ByVal index As Integer) As Color
        Dim r As Rectangle = tabs.GetTabRect(index)
        ' The sample is taken 2 pixels right of and 3 pixels below the tab rectangle's corner,
        ' which keeps it inside the tab.
        Return Pixel(tabs, r.Left + 2, r.Top + 3)
    End Function
End Class
