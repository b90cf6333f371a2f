<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Puts controls on a real form, lets its messages run, reads back what the window shows, and
''' calls the handlers that Windows Forms calls for the mouse and keyboard.
''' </summary>
Friend Module Window
    Function ShowOnForm(ByVal ParamArray controls() As Control) As Form
        Dim form As New Form With {.BackColor = Color.Magenta, .StartPosition = FormStartPosition.Manual, .Location = New Point(0, 0), .ClientSize = New Size(400, 300)}
        form.Controls.AddRange(controls)
        form.Show()
        Pump(300)
        Return form
    End Function

    Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Function Pixel(ByVal control As Control, ByVal x As Integer, ByVal y As Integer) As Color
        Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
            g.CopyFromScreen(control.PointToScreen(New Point(x, y)), Point.Empty, New Size(1, 1))
            Return Color.FromArgb(bmp.GetPixel(0, 0).ToArgb())
        End Using
    End Function

    ''' <summary>Calls a protected handler such as OnClick or ProcessDialogKey on the control.</summary>
    Function Raise(ByVal control As Control, ByVal handler As String, ByVal argument As Object) As Object
        Return GetType(Control).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {argument})
    End Function
End Module
