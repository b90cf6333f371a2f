Namespace Mytab
Partial Class MATRIXButton
    Inherits System.Windows.Forms.UserControl

    'UserControl 會覆寫 Dispose 進行清除元件清單
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            '如果有元件要清除
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Windows Form 設移器所須的
    'NOTE: 以下程序為 Windows Form 設計工具所須的.
    '可以使用 Windows Form 設計工具進行修改.
    '請勿使用程式碼編輯器進行修改.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        '
        'MATRIXButton
        '
        Me.Name = "MATRIXButton"
        Me.Size = New System.Drawing.Size(176, 64)

    End Sub

End Class
End Namespace
