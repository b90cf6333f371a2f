' Shows a small notification form that slides up into the bottom-right corner of the primary
' screen, pauses, then slides back down and closes. Goster builds and places the form, and three
' timers hand off in order: Timer2 raises it, Timer3 holds it, and Timer1 lowers it. Clicking the
' icon or text jumps straight to lowering.
Namespace Mytab
Public Class MATRIXpopup

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()


        'Add any initialization after the InitializeComponent() call
    End Sub

    Public Shared Sub Goster(ByVal text As String)
        Dim frm As New MATRIXpopup
        With frm
            .PictureBox2.Image = System.Drawing.SystemIcons.Information.ToBitmap

            .Label2.Text = text
            .Show()
            .Hide()
            .Size = New Size(249, 31)
            ' Starts 2 pixels from the right edge with its top at the working area's height, just
            ' below view.
            Dim x As Integer = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width() - .Width() - 2

            Dim y As Integer = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height()
            .Location = New Point(x, y)
            .Show()
            .Timer2.Enabled = True
        End With
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim x As Integer = Me.Location.X
        Dim y As Integer = Me.Location.Y
        Me.Location = New Point(x, y + 3)
        ' Closes once the top has reached the working area's height, meaning the form has slid out
        ' of view.
        If y >= System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height() Then
            Timer1.Enabled = False
            Me.Close()
        End If
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim x As Integer = Me.Location.X
        Dim y As Integer = Me.Location.Y
        ' Rises 3 pixels per tick and clamps 2 pixels above the resting spot; with working height
        ' 1040 and form height 31 the target is 1009, and starting from 1040 the eleventh tick
        ' lands at 1007, which ends the rise.
        y = y - 3
        If y < System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height() - Me.Height() Then
            y = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height() - Me.Height() - 2
        End If
        Me.Location = New Point(x, y)
        If y <= System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height() - Me.Height() Then
            Me.TopMost = True
            Timer2.Enabled = False
            Timer3.Enabled = True
        End If
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Me.TopMost = False
        Timer1.Enabled = True
        Timer3.Enabled = False
    End Sub

    ''' <summary>
    ''' Clicking skips the hold and starts the slide down at once.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click, PictureBox2.Click, Label2.Click
        Me.TopMost = False
        Timer1.Enabled = True
        Timer3.Enabled = False
        Timer2.Enabled = False
    End Sub
End Class
End Namespace
