''' <summary>
''' Checks the MATRIXpopup notice and the messagex dialog. The popup test reads the popup's position
''' before and after its animation. The messagex tests go through Answer, whose Windows Forms timer
''' ticks on the UI thread, so it can inspect and answer the dialog while Goster is still waiting
''' for a result. Goster's return value is then compared with the picture box that was clicked or
''' the key that was pressed.
''' </summary>
Public Class DialogTests
    <Fact>
    Sub PopupShowsTheTextAndRisesFromTheBottom()
        MATRIXpopup.Goster("Saved")
        Dim popup As Form = Application.OpenForms.OfType(Of MATRIXpopup)().Single()
        Try
            Assert.NotNull(DirectCast(popup.Controls.Find("PictureBox1", True).Single(), PictureBox).Image)
            Assert.Contains(popup.Controls.Cast(Of Control)(), Function(c) c.Text = "Saved")
            Dim bottom As Integer = Screen.PrimaryScreen.WorkingArea.Height
            ' Right after Goster, the popup's Top equals the working-area height, which places it
            ' just below the visible area.
            Assert.Equal(bottom, popup.Top)
            Pump(300)
            ' After 300 ms the popup must have risen to a Top between the working-area height
            ' minus its own height minus 2 and the working-area height minus 1.
            Assert.InRange(popup.Top, bottom - popup.Height - 2, bottom - 1)
        Finally
            popup.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Shows messagex.Goster and, once its dialog is up, notes the pictures that show and the text
    ''' of each label from the top down, then answers it as the user would. A dialog still open a
    ''' tick later is closed as Abort, so that the test fails instead of waiting for ever.
    ''' </summary>
    Private Function Answer(ByVal buttons As MessageBoxButtons, ByVal answerWith As Action(Of Form), Optional ByRef shown As String = "", Optional ByRef lines As String() = Nothing) As DialogResult
        Dim timer As New Timer With {.Interval = 300}
        Dim seen As String = "", texts As String() = Nothing, answered As Boolean = False
        AddHandler timer.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms.OfType(Of messagex)().FirstOrDefault()
                ' A tick that comes before the dialog has opened does nothing, and the timer keeps
                ' running.
                If dialog Is Nothing Then Return
                If answered Then
                    dialog.DialogResult = DialogResult.Abort
                    Return
                End If
                answered = True
                For Each name As String In {"pbtevet", "pbthayir", "pbttmm"}
                    Dim picture As PictureBox = dialog.Controls.Find(name, True).Single()
                    ' Only picture boxes that are both visible and have an image are recorded,
                    ' each followed by a space that is trimmed at the end.
                    If picture.Visible AndAlso picture.Image IsNot Nothing Then seen &= name & " "
                Next
                ' The labels are ordered by Top, so the array follows the lines as shown from the
                ' top down.
                texts = dialog.Controls.OfType(Of Label)().OrderBy(Function(l) l.Top).Select(Function(l) l.Text).ToArray()
                answerWith(dialog)
            End Sub
        timer.Start()
        Dim result As DialogResult = messagex.Goster("one" & vbCrLf & "two" & vbCrLf & "three", "Question", buttons, MessageBoxIcon.Question)
        ' The timer is disposed as soon as Goster returns, so it cannot act on a dialog opened by
        ' a later test.
        timer.Dispose()
        shown = seen.Trim()
        lines = texts
        Return result
    End Function

    Private Shared Sub ClickPicture(ByVal dialog As Form, ByVal name As String)
        ' Raise looks up OnClick as declared on Control and invokes it on the named picture box,
        ' in the same way as a real click.
        Raise(dialog.Controls.Find(name, True).Single(), "OnClick", EventArgs.Empty)
    End Sub

    <Fact>
    Sub YesNoShowsYesAndNoOneLabelALineAndReturnsTheClickedOne()
        Dim shown As String = "", lines As String() = Nothing
        Assert.Equal(DialogResult.Yes, Answer(MessageBoxButtons.YesNo, Sub(d) ClickPicture(d, "pbtevet"), shown, lines))
        ' With YesNo, pbtevet and pbthayir show while pbttmm does not, and each of the three lines
        ' gets its own label.
        Assert.Equal("pbtevet pbthayir", shown)
        Assert.Equal({"one", "two", "three"}, lines)
        Assert.Equal(DialogResult.No, Answer(MessageBoxButtons.YesNo, Sub(d) ClickPicture(d, "pbthayir")))
    End Sub

    <Fact>
    Sub OtherButtonsShowOkAndReturnIt()
        Dim shown As String = ""
        ' With OKCancel, only pbttmm shows, and clicking it returns OK.
        Assert.Equal(DialogResult.OK, Answer(MessageBoxButtons.OKCancel, Sub(d) ClickPicture(d, "pbttmm"), shown))
        Assert.Equal("pbttmm", shown)
    End Sub

    <Fact>
    Sub EscapeAnswersNoForYesNoAndOkOtherwise()
        ' Escape is sent through the protected ProcessDialogKey, and it must return No for YesNo
        ' and OK for OKCancel.
        Dim escape As Action(Of Form) = Sub(d) Raise(d, "ProcessDialogKey", Keys.Escape)
        Assert.Equal(DialogResult.No, Answer(MessageBoxButtons.YesNo, escape))
        Assert.Equal(DialogResult.OK, Answer(MessageBoxButtons.OKCancel, escape))
    End Sub
End Class
