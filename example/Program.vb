''' <summary>
''' Shows each control and dialog of Mytab on one form with two tab pages.
''' </summary>
Module Program
    Sub Main()
        ' The form is sized to 620 by 330, so the tab control, docked to fill it, takes the whole
        ' client area.
        Dim form As New Form With {.Text = "Mytab example", .ClientSize = New Size(620, 330)}
        Dim tabs As New CustomTabControl With {.Dock = DockStyle.Fill, .DisplayManager = CustomTabControl.TabControlDisplayManager.Framework,
            .tab_cap_color1 = Color.White, .tab_cap_color2 = Color.LightSteelBlue, .tab_Sel_color1 = Color.White, .tab_Sel_color2 = Color.Orange}
        Dim buttons As New TabPage("Buttons"), boxes As New TabPage("Boxes")
        tabs.TabPages.AddRange({buttons, boxes})

        Dim x As Integer = 10
        ' Makes one button for each value of Style, stepping x by 150 so that each 140-wide button
        ' has a 10-pixel gap after it.
        For Each shape As Style In [Enum].GetValues(GetType(Style))
            Dim button As New MATRIXButton With {.Caption = shape.ToString(), .ShapeStyle = shape, .Size = New Size(140, 50), .Location = New Point(x, 10)}
            ' Only the OvalBar and Cricle buttons are switched to VState.Tip2, and the rest keep
            ' their default state, so both states appear side by side.
            If shape = Style.OvalBar Or shape = Style.Cricle Then button.VievState = VState.Tip2
            buttons.Controls.Add(button)
            x += 150
        Next

        Dim back As New Bitmap(176, 64)
        ' The Graphics is disposed before the bitmap is handed to the button, so the drawing is
        ' finished by then.
        Using g As Graphics = Graphics.FromImage(back)
            g.Clear(Color.LightSteelBlue)
            g.DrawString("print()", SystemFonts.DefaultFont, Brushes.Black, 70, 24)
        End Using
        Dim printButton As New matrixprintButton With {.Caption = "Example", .btnimage = back, .Image = SystemIcons.Information.ToBitmap, .Location = New Point(10, 80)}
        ' The Boolean that print returns is dropped here, so a failed save shows nothing in the
        ' example.
        AddHandler printButton.Click, Sub() printButton.print()
        buttons.Controls.Add(printButton)

        Dim messageButton As New Button With {.Text = "messagex.Goster", .Location = New Point(200, 80), .Size = New Size(160, 30)}
        ' The text holds two lines joined by vbCrLf, and the DialogResult that Goster returns is
        ' written to the console.
        AddHandler messageButton.Click, Sub() Console.WriteLine(messagex.Goster("First line" & vbCrLf & "Second line", "messagex", MessageBoxButtons.YesNo, MessageBoxIcon.Question).ToString())
        Dim popupButton As New Button With {.Text = "MATRIXpopup.Goster", .Location = New Point(200, 120), .Size = New Size(160, 30)}
        AddHandler popupButton.Click, Sub() MATRIXpopup.Goster("A notice from MATRIXpopup")
        buttons.Controls.AddRange({messageButton, popupButton})

        boxes.Controls.Add(New Mygroupbox With {.Text = "Mygroupbox", .Borderline = 2, .Location = New Point(10, 10), .Size = New Size(280, 200)})
        boxes.Controls.Add(New MyPanel With {.Borderline = 2, .Location = New Point(310, 10), .Size = New Size(280, 200)})

        form.Controls.Add(tabs)
        ' Application.Run blocks until the form is closed.
        Application.Run(form)
    End Sub
End Module
