Option Explicit On 

Namespace Mytab
	Partial Class matrixprintButton
		Inherits System.Windows.Forms.UserControl

#Region " Component Designer generated code "

		'UserControl1 overrides dispose to clean up the component list.
		Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing Then

			End If
			MyBase.Dispose(disposing)
		End Sub

		'NOTE: The following procedure is required by the Windows Form Designer
		'It can be modified using the Windows Form Designer.
		'Do not modify it using the code editor.
		<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
			' 
			'MATRIXButton
			' 
			Me.Name = "MATRIXButton"
			Me.Size = New System.Drawing.Size(176, 64)

		End Sub

#End Region

	End Class
End Namespace
