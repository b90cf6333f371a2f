''' <summary>
''' Shows a modal message box built from this form and returns the button the user picked. Goster
''' fills the form's controls from its arguments, sizes the form to the text, reveals the requested
''' buttons and blocks in ShowDialog. The click handlers set DialogResult, which closes the dialog
''' and becomes Goster's return value. Goster disposes the icon bitmap and the form after the dialog
''' closes, so each call works on a new instance.
''' </summary>
Public Class messagex
    Shared Function Goster(ByVal message As String, ByVal caption As String, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal Micon As MessageBoxIcon = MessageBoxIcon.None) As DialogResult
        Dim form As New messagex
        With form
            .Text = caption
            Dim lineH, width, line As Integer
            Dim k As Label
            lineH = 0
            width = 0
            If message.Length > 0 Then
                line = 0
                ' The message is split on vbCrLf only, so text separated by a bare vbLf is not
                ' spread over separate labels.
                For Each l As String In Split(message, vbCrLf)
                    If line = 0 Then
                        .label1.Text = l
                        ' The first line reuses the designer's label1, and its size, read after
                        ' the text is set, starts the running height and width.
                        lineH = .label1.Height
                        width = .label1.Width
                    Else
                        k = New Label
                        k.Font = .label1.Font
                        k.Name = "label" & line
                        k.AutoSize = True
                        k.Text = l
                        k.Location = New Point(.label1.Location.X, .label1.Location.Y + .label1.Height * line)
                        .Controls.Add(k)
                        k.BringToFront()
                        lineH += k.Height
                        ' Keeps the widest line seen so far; IIf returns Object, which is
                        ' converted back to Integer.
                        width = IIf(k.Width > width, k.Width, width)
                    End If
                    line += 1
                Next
            Else
                ' An empty message leaves width at 0, so the form's width becomes the larger of 72
                ' and MinimumSize.Width.
                .label1.Text = message
                lineH = .label1.Height
            End If
            ' MessageBoxIcon names share values, so Hand and Stop match Error, Warning matches
            ' Exclamation and Information matches Asterisk; None falls through to the Windows
            ' logo.
            Select Case Micon
                Case MessageBoxIcon.Asterisk
                    .image_box.Image = SystemIcons.Asterisk.ToBitmap
                Case MessageBoxIcon.Error
                    .image_box.Image = SystemIcons.[Error].ToBitmap
                Case MessageBoxIcon.Exclamation
                    .image_box.Image = SystemIcons.Exclamation.ToBitmap
                Case MessageBoxIcon.Question
                    .image_box.Image = SystemIcons.Question.ToBitmap
                Case Else
                    .image_box.Image = SystemIcons.WinLogo.ToBitmap
            End Select
            Dim calc_width As Integer = 72 + width
            ' Caps the width at the screen: a 2000-pixel line on a 1920-pixel working area at X 0
            ' gives 2072, which exceeds 1920 and is cut to 1920 - 0 = 1920.
            If calc_width > (.Location.X + System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width) Then
                calc_width = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - .Location.X
            End If

            ' The height is 100 pixels plus the summed line heights, and the width never drops
            ' below MinimumSize.Width.
            .Size = New Size(IIf(calc_width >= .MinimumSize.Width, calc_width, .MinimumSize.Width), 100 + lineH)
            .Refresh()
            ' The frame picture box and button panel take their sizes from the new client size
            ' with 8- and 12-pixel margins, so this must come after the form is resized.
            .pictureBox2.Width = .ClientSize.Width - 8
            .pictureBox2.Height = .ClientSize.Height - 8
            .pictureBox2.Refresh()
            .buttonPanel.Width = .ClientSize.Width - 12
            .buttonPanel.Height = .ClientSize.Height - 12
            .buttonPanel.Refresh()

            ' Only OK and YesNo are told apart; OKCancel, YesNoCancel and every other choice show
            ' just the OK button.
            Select Case buttons
                Case MessageBoxButtons.OK
                    .pbttmm.Visible = True
                    .pbttmm.Refresh()
                Case MessageBoxButtons.YesNo
                    .pbtevet.Visible = True
                    .pbthayir.Visible = True
                    .pbthayir.Refresh()
                    .pbtevet.Refresh()
                Case Else
                    .pbttmm.Visible = True
                    .pbttmm.Refresh()
            End Select
            ' Blocks until a click handler or Button1 sets DialogResult.
            Dim result As DialogResult = .ShowDialog()
            ' Every branch of the icon Select sets a bitmap from ToBitmap, so Image is never
            ' Nothing here.
            .image_box.Image.Dispose()
            ' ShowDialog does not dispose the form when it closes, so the form is disposed here
            ' after the result is saved.
            .Dispose()
            Return result
        End With
    End Function

    Private Sub pbthayir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbthayir.Click
        ' Setting DialogResult on the modal form closes it and makes this value ShowDialog's
        ' return.
        Me.DialogResult = System.Windows.Forms.DialogResult.No
    End Sub

    Private Sub pbtevet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbtevet.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
    End Sub

    Private Sub pbttmm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbttmm.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Button1 lies below the client area, out of sight, and is the form's CancelButton, so Escape
    ''' closes the dialog as No when Yes/No is shown and as OK otherwise.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If pbthayir.Visible Then
            Me.DialogResult = System.Windows.Forms.DialogResult.No
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
