' Draws a custom-painted button whose outline, fill and frame follow a shape style, a fill mode
' and a three-step pointer state, and can save a snapshot of itself as a PNG. Mouse and focus
' handlers set BTNSTATE and MeActive and then call xpOnpaint directly. System paints go through
' OnPaint, which first resets the state to Normal. xpOnpaint clips the control to the outer path
' from CreateGP2(1), fills it with gradients, then adds a hover or focus frame, the centered
' caption, an inset outline and an optional 16-pixel icon. When btnimage is set it draws that
' picture instead and leaves Region untouched.
Option Explicit On 

Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Namespace Mytab
#Region " matrixprintButton "

	<Description("MATRIX Button Control")> _
	<ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
	<DefaultEvent("click")> _
	Public Class matrixprintButton

		''' <summary>
		''' Styles are set before InitializeComponent. UserPaint makes this class draw everything,
		''' ResizeRedraw repaints after a resize, and SupportsTransparentBackColor lets the
		''' background-image branch set BackColor to Transparent without an exception.
		''' </summary>
		Public Sub New()

			Text = Me.Name
			SetStyle(ControlStyles.DoubleBuffer, True) '設定控件，使用雙緩衝
			SetStyle(ControlStyles.AllPaintingInWmPaint, False)
			SetStyle(ControlStyles.ResizeRedraw, True)
			SetStyle(ControlStyles.UserPaint, True)
			SetStyle(ControlStyles.SupportsTransparentBackColor, True)
			'This call is required by the Windows Form Designer.
			InitializeComponent()
			'ControlStyles.User Paint：控件自行繪製，不是由作業系統繪製
			'-SetStyle(ControlStyles.AllPaintingInWmPaint)：忽略擦出背景的消息 可減少閃爍
			'SetStyle(ControlStyles.DoubleBuffer, True)：雙邊緩衝。 一起使用上面的可以減少控件閃爍
			'SetStyle(ControlStyles.ResizeRedraw, True)：加入控件大小改變時，重新繪製
			'SetStyle(ControlStyles.SupportsTransparentBackColor, True)：加入透明效果
			'SetStyle(ControlStyles.Opaque, True)：控件背景不繪製
			'Add any initialization after the InitializeComponent() call

		End Sub

		'設計時修改背景
		<Browsable(True)> Property btnimage() As Image
		Get
			Return bimage
		End Get
		Set(ByVal Value As Image)
			' The picture is stored as given and not repainted here; xpOnpaint scales it to the
			' client size on every paint, and any non-Nothing value switches painting to the image
			' branch.
			bimage = Value
		End Set
		End Property
		'建立按鈕控件
		Private _image As Image, bimage As Image, _ViewImage As Boolean = False
		''' <summary>
		''' Pointer state (Normal, MOVING or DOWNED) that picks the gradient colors and frame. The
		''' mouse handlers write it, and OnPaint and a disabled control reset it to Normal.
		''' </summary>
		Private BTNSTATE As New xpBTNENUM

		Private _Text As String = Me.Name ', 設計時文字
		Private MyStyle As Style
		''' <summary>
		''' True while the control holds focus; only in the Normal state does it add the active
		''' frame.
		''' </summary>
		Private MeActive As Boolean = False
		Private _Hcover As Color = Color.SteelBlue
		Private _Halpha As Integer = 100
		Private _Acover As Color = Color.FromArgb(&HF3, &HF3, &HF3)
		Private _Aalpha As Integer = 100
		Private _mousemove1 As Color = Color.FromArgb(&HF3, &HF3, &HF3) ' 滑過
		Private _mousemove2 As Color = Color.FromArgb(&HF3, &HF3, &HF3)
		Private _mousenormal1 As Color = Color.FromArgb(&HF3, &HF3, &HF3) '離開
		Private _mousenormal2 As Color = Color.Silver
		Private _mousedown2 As Color = Color.DarkGray ' 按下 
		Private _mousedown1 As Color = Color.Silver
		''' <summary>
		''' GDI raster operation that makes BitBlt copy source pixels unchanged to the destination.
		''' </summary>
		Private Const SRCCOPY As Integer = &HCC0020

		'啟用屬性
		<Browsable(True)> Public Enum VState

			Tip1 '漸變方式
			Tip2 '雙色方式

		End Enum
		''' <summary>
		''' Defaults to Tip1, the enum's first value.
		''' </summary>
		Private _ViewState As VState '狀態
		<Browsable(True)> Property VievState() As VState
		Get
			Return _ViewState

		End Get
		Set(ByVal Value As VState)
			_ViewState = Value
			' Refresh repaints through OnPaint, so the change is shown in the Normal look even
			' while the pointer hovers.
			Refresh()
		End Set
		End Property
		<Browsable(True)> Property MoveColor1() As Color 'state滑鼠滑過
		Get
			Return _mousemove1

		End Get
		Set(ByVal Value As Color)

			_mousemove1 = Value
			Refresh()
		End Set
		End Property

		<Browsable(True)> Property MoveColor2() As Color
		Get
			Return _mousemove2

		End Get
		Set(ByVal Value As Color)

			_mousemove2 = Value
			Refresh()
		End Set
		End Property

		<Browsable(True)> Property Movenormal1() As Color 'state滑鼠滑出
		Get
			Return _mousenormal1

		End Get
		Set(ByVal Value As Color)

			_mousenormal1 = Value
			Refresh()
		End Set
		End Property

		<Browsable(True)> Property Movenormal2() As Color
		Get
			Return _mousenormal2

		End Get
		Set(ByVal Value As Color)

			_mousenormal2 = Value
			Refresh()
		End Set
		End Property

		<Browsable(True)> Property Movedown1() As Color ' state滑鼠按下
		Get
			Return _mousedown1

		End Get
		Set(ByVal Value As Color)

			_mousedown1 = Value
			Refresh()
		End Set
		End Property

		<Browsable(True)> Property Movedown2() As Color
		Get
			Return _mousedown2

		End Get
		Set(ByVal Value As Color)

			_mousedown2 = Value
			Refresh()
		End Set
		End Property
		''' <summary>
		''' Reads and writes Text. Writing also raises OnTextChanged, which assigns Caption again
		''' before redrawing.
		''' </summary>
		<Browsable(True)> Property Caption() As String '屬性配列
		Get
			Return Text
		End Get
		Set(ByVal Value As String)
			Text = Value
			xpOnpaint()
		End Set
		End Property

		<Browsable(True)> Property ShapeStyle() As Style
		Get
			Return MyStyle
		End Get
		Set(ByVal Value As Style)
			' Redraws at once; xpOnpaint also rebuilds the clipping region from the new path.
			MyStyle = Value
			xpOnpaint()
		End Set
		End Property

		<Browsable(True)> Property Image() As Image
		Get
			Return _image
		End Get
		Set(ByVal Value As Image)
			' Each side is clamped to the control separately, so the aspect ratio is not kept. On
			' a 100x50 control, 200x100 becomes 100x50 and 200x30 becomes 100x30. The size is
			' fixed here, so a later resize does not rescale the stored bitmap.
			If Not Value Is Nothing Then
				Dim bmpw As Integer = Value.Width
				Dim bmph As Integer = Value.Height
				If Value.Width > Me.Width Or Value.Height > Me.Height Then
					If Value.Width > Me.Width Then
						bmpw = Me.Width
					End If

					If Value.Height > Me.Height Then
						bmph = Me.Height
					End If
					_image = New Bitmap(Value, New Size(bmpw, bmph))
				Else
					_image = Value
				End If
			Else
				_image = Nothing
			End If
			xpOnpaint()
		End Set
		End Property
		<Browsable(True)> Property ActiveColor() As Color
		Get
			Return _Acover
		End Get
		Set(ByVal Value As Color)

			' No repaint here; the new color appears the next time the active frame is drawn.
			_Acover = Value
		End Set
		End Property

		<Browsable(True), DefaultValue(100)> Property ActiveAlpha() As Integer
		Get
			Return _Aalpha
		End Get
		Set(ByVal Value As Integer)
			' Clamped because Color.FromArgb rejects alpha outside 0..255; 300 becomes 255 and -5
			' becomes 0.
			If Value > 255 Then
				Value = 255
			End If
			If Value < 0 Then
				Value = 0
			End If
			_Aalpha = Value
		End Set
		End Property

		<Browsable(True)> Property HoverColor() As Color
		Get
			Return _Hcover
		End Get
		Set(ByVal Value As Color)

			_Hcover = Value
		End Set
		End Property

		<Browsable(True), DefaultValue(100)> Property HoverAlpha() As Integer
		Get
			Return _Halpha
		End Get
		Set(ByVal Value As Integer)
			If Value > 255 Then
				Value = 255
			End If
			If Value < 0 Then
				Value = 0
			End If

			_Halpha = Value
		End Set
		End Property
		<Browsable(True)> Property ViewImage() As Boolean
		Get
			Return _ViewImage
		End Get
		Set(ByVal Value As Boolean)
			' The icon is drawn only when Image is also set.
			_ViewImage = Value
			xpOnpaint()
		End Set
		End Property


		'繪圖和滑鼠事件繪圖
		Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs) '被系统调用，实现控件的复合图形 

			' Every system paint, including ones caused by Refresh, Invalidate or resizing, shows
			' the Normal look. Hover and pressed looks come only from the mouse handlers' direct
			' xpOnpaint calls.
			BTNSTATE = xpBTNENUM.Normal
			xpOnpaint(e)
		End Sub
		''' <summary>
		''' With e it draws on the paint event's Graphics; without e it creates its own Graphics and
		''' disposes it in Finally. Exceptions are swallowed, so a failure leaves a partly drawn
		''' button instead of raising an error.
		''' </summary>
		Public Function xpOnpaint(Optional ByVal e As PaintEventArgs = Nothing)
			Dim GR As Graphics = Nothing
			Try
				Dim shapeRegion As Region
				' Outer path on the full bounds. Its region later becomes Region, so nothing
				' outside the shape is drawn or receives the mouse.
				Using shape As GraphicsPath = CreateGP2(1)
					shapeRegion = New Region(shape)
				End Using
				Try
					If e Is Nothing Then
						GR = Me.CreateGraphics

					Else
						GR = e.Graphics

					End If
				Catch ex1 As Exception
					Exit Function
				End Try
				' Background-image mode draws the picture instead of the gradients, frames and
				' outline, then returns before Region is replaced. Normal draws the picture,
				' MOVING draws nothing and DOWNED draws a grayed copy.
				If Not bimage Is Nothing Then
					Me.BackColor = Color.Transparent
					Dim img As New Bitmap(bimage, New Size(Me.Width, Me.Height))
					If Me.Enabled = True Then
						Select Case BTNSTATE
							Case xpBTNENUM.Normal
								GR.DrawImage(img, New Rectangle(0, 0, Me.Width, Me.Height))

							Case xpBTNENUM.MOVING
							Case xpBTNENUM.DOWNED
								ControlPaint.DrawImageDisabled(GR, img, 0, 0, Color.Transparent)
							Case Else

						End Select
						' AutoScroll acts here as the switch for drawing the caption over the
						' picture.
						If Me.AutoScroll = True Then
							DrawStringToCenter(GR, Me.ForeColor)
						End If

					Else
						ControlPaint.DrawImageDisabled(GR, img, 0, 0, Color.Transparent)

						If Me.AutoScroll = True Then
							DrawStringToCenter(GR, ControlPaint.Light(Me.ForeColor, 1))
						End If

					End If
					img.Dispose()
					shapeRegion.Dispose()
					' The region was never assigned in this mode, so it is released here.
					Exit Function
				End If
				Dim oldRegion As Region = Me.Region
				' The new region is assigned before the old one is disposed, so Region never
				' refers to a disposed object.
				Me.Region = shapeRegion
				If Not oldRegion Is Nothing Then oldRegion.Dispose()

				GR.Flush(FlushIntention.Sync)
				GR.CompositingQuality = CompositingQuality.HighSpeed
				GR.SmoothingMode = SmoothingMode.HighSpeed
				GR.TextRenderingHint = TextRenderingHint.ClearTypeGridFit
				GR.InterpolationMode = InterpolationMode.High
				Try
					'無效時的顏色
					If Me.Enabled = False Then
						' A disabled button always uses the Normal colors, which are given alpha
						' 100 below so the gradient is semi-transparent.
						BTNSTATE = xpBTNENUM.Normal
					End If
					Dim LBrush As LinearGradientBrush = Nothing
					Dim LBrush2 As LinearGradientBrush = Nothing
					Dim LineColor As Color
					Select Case _ViewState
						Case VState.Tip1 '漸變開始
							Select Case BTNSTATE
							Case xpBTNENUM.Normal
								Dim ColorTemp1 As Color
								Dim ColorTemp2 As Color
								ColorTemp1 = Movenormal1
								ColorTemp2 = Movenormal2
								If Me.Enabled = False Then
									ColorTemp1 = Color.FromArgb(100, Movenormal1)
									ColorTemp2 = Color.FromArgb(100, Movenormal2)
								End If
								' An angle of 90 runs the gradient top to bottom, with the first
								' color at the top edge.
								LBrush = New LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height), ColorTemp1, ColorTemp2, 90, True)
							Case xpBTNENUM.MOVING
								LBrush = New LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height), _mousemove1, _mousemove2, 90, True)
							Case xpBTNENUM.DOWNED
								LBrush = New LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height), _mousedown1, _mousedown2, 90, True)
							End Select
						Case VState.Tip2 '雙色         
							Select Case BTNSTATE
							Case xpBTNENUM.Normal
								Dim ColorTemp1 As Color
								Dim ColorTemp2 As Color
								ColorTemp1 = Movenormal1
								ColorTemp2 = Movenormal2
								If Me.Enabled = False Then
									ColorTemp1 = Color.FromArgb(100, Movenormal1)
									ColorTemp2 = Color.FromArgb(100, Movenormal2)
								End If
								' Two half-height brushes with reversed color order fill from the
								' first color to the second down to the middle, then back to the
								' first at the bottom. Me.Height / 2 converts to Integer with
								' round-half-to-even, so Height 50 gives 25 and Height 25 gives
								' 12.
								LBrush = New LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height / 2), ColorTemp1, ColorTemp2, 90, True)
								LBrush2 = New LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height / 2), Movenormal2, Movenormal1, 90, True) '第二个渐变
								LineColor = Movenormal2
							Case xpBTNENUM.MOVING
								LBrush = New LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height / 2), _mousemove1, _mousemove2, 90, True)
								LBrush2 = New LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height / 2), _mousemove2, _mousemove1, 90, True)
								LineColor = _mousemove2
							Case xpBTNENUM.DOWNED
								LBrush = New LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height / 2), _mousedown1, _mousedown2, 90, True)
								LBrush2 = New LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height / 2), _mousedown2, _mousedown1, 90, True)
								LineColor = _mousedown2
							End Select
					End Select

					' If no case matched, LBrush stays Nothing and no fill is painted.
					If Not LBrush Is Nothing Then
						Select Case _ViewState
							Case VState.Tip1
								GR.FillRectangle(LBrush, New Rectangle(0, 0, Me.Width, Me.Height))
							Case VState.Tip2
								GR.FillRectangle(LBrush, New Rectangle(0, 0, Me.Width, Me.Height / 2))
								GR.FillRectangle(LBrush2, New Rectangle(0, Me.Height / 2, Me.Width, Me.Height / 2))
								' The divider grows with height: Height 50 gives a 1-pixel pen,
								' and 100 gives 2.
								Using divider As New Pen(LineColor, Me.Height / 50)
									GR.DrawLine(divider, 0, CSng(Me.Height / 2), Me.Width, CSng(Me.Height / 2))
								End Using
						End Select
						LBrush.Dispose()
						If Not LBrush2 Is Nothing Then LBrush2.Dispose()
					End If
					' The hover frame shows while MOVING, the active frame only in Normal with
					' focus, and no frame while pressed. Disabled text uses ControlDark.
					If Me.Enabled = True Then
						Select Case BTNSTATE
						Case xpBTNENUM.Normal
							If BTNSTATE = xpBTNENUM.Normal And MeActive = True Then
								DrawCoverorActive(GR, False)
							End If
						Case xpBTNENUM.MOVING
							DrawCoverorActive(GR, True)
						Case xpBTNENUM.DOWNED
						End Select

						DrawStringToCenter(GR, Me.ForeColor)
					Else
						DrawStringToCenter(GR, SystemColors.ControlDark)

					End If

					Select Case BTNSTATE
						Case xpBTNENUM.Normal
						Case xpBTNENUM.MOVING
						Case xpBTNENUM.DOWNED
					End Select

					' The inset path from CreateGP2(0) keeps the 1-pixel outline inside the region
					' cut from the outer path.
					Using outline As New Pen(SystemColors.ControlDarkDark, 1), outlinePath As GraphicsPath = CreateGP2(0)
						GR.DrawPath(outline, outlinePath)
					End Using
					' The icon is scaled to 16x16 and placed from Height; for Height 40 its
					' top-left is (13,13), near the middle of an OvalBar's left cap.
					If _ViewImage And Not _image Is Nothing Then
						Dim iconBmp As New Bitmap(_image, New Size(16, 16))
						GR.DrawImage(iconBmp, New Rectangle(((Oval_size) / 2) - 7, (Me.Height / 2) - 7, 16, 16))
						iconBmp.Dispose()
					End If
				Catch ex2 As Exception
				End Try
			Catch ex As System.Exception
			Finally
				' Only a Graphics created in this call is disposed; the one from PaintEventArgs
				' belongs to the paint event.
				If e Is Nothing And Not GR Is Nothing Then GR.Dispose()
			End Try
		End Function
		Public Sub DrawStringToCenter(ByVal Graphics As Graphics, ByVal color As Color)
			' NoWrap keeps the caption on one line, centered both ways in the client rectangle, so
			' long text is clipped at the edges instead of wrapping.
			Using brush As New SolidBrush(color), format As New StringFormat() With {.FormatFlags = StringFormatFlags.NoWrap, .Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
				Graphics.DrawString(Caption, Font, brush, New RectangleF(0, 0, Me.Width, Me.Height), format)
			End Using
		End Sub

		''' <summary>
		''' isCover True uses HoverColor and HoverAlpha, False uses ActiveColor and ActiveAlpha. On
		''' a 100x30 control the 2-pixel frame runs from (3,3) to (98,28).
		''' </summary>
		Public Function DrawCoverorActive(ByVal gp As Graphics, ByVal isCover As Boolean)
			With gp
				Dim frameColor As Color
				If isCover Then
					frameColor = Color.FromArgb(_Halpha, _Hcover)
				Else
					frameColor = Color.FromArgb(_Aalpha, _Acover)
				End If
				Dim pen As New Pen(frameColor, 2)
				gp.DrawRectangle(pen, New Rectangle(3, 3, Me.Width - 5, Me.Height - 5))
				pen.Dispose()
			End With
		End Function
		''' <summary>
		''' Index 0 returns the outline path inset by one pixel, index 1 the outer path used for
		''' Region, and any other index an empty path. Shapes read the current Width and Height, so
		''' each paint rebuilds them.
		''' </summary>
		Function CreateGP2(ByVal index As Integer) As GraphicsPath

			Dim myGP As New GraphicsPath(System.Drawing.Drawing2D.FillMode.Winding)
			Dim corner As Integer, capGap As Integer
			If index = 0 Then
				Select Case MyStyle
					Case Style.Xp
						corner = 5
						' Four 5-pixel corner arcs: bottom-left, top-left, top-right,
						' bottom-right. GraphicsPath joins consecutive arcs with lines, and
						' CloseFigure joins the last arc back to the first.
						myGP.AddArc(1, Me.Height - (corner + 1), corner, corner, 90, 90)
						myGP.AddArc(1, 1, corner, corner, 180, 90)
						myGP.AddArc(Me.Width - (corner + 1), 1, corner, corner, 270, 90)
						myGP.AddArc(Me.Width - (corner + 1), Me.Height - corner - 1, corner, corner, 0, 90)
						myGP.CloseFigure()
					Case Style.Cricle
						myGP.AddEllipse(1, 1, Me.Width - 2, Me.Height - 2)
					Case Style.OvalBar
						' capGap + Oval_size equals Width - Height, so each end is a half circle of
						' diameter Height. For 176x64 the right arc starts at x 112.
						capGap = Me.Width - (Oval_size() * 2)
						' Inset caps are Height-2 wide, so on 176x64 they end at x 174, inside the
						' outer shape. When Width is under twice Height, capGap is negative and
						' the caps overlap; 100x64 puts the right cap at x 36.
						myGP.AddArc(New Rectangle(1, 1, Oval_size - 2, Oval_size - 2), 90, 180)
						myGP.AddArc(New Rectangle(capGap + Oval_size, 1, Oval_size - 2, Oval_size - 2), 270, 180)
						myGP.CloseFigure()

					Case Style.Rectangle
						myGP.AddRectangle(New Rectangle(1, 1, Me.Width - 2, Me.Height - 2))

				End Select
			ElseIf index = 1 Then
				Select Case MyStyle
					Case Style.Xp
						corner = 5
						myGP.AddArc(0, Me.Height - (corner + 1), corner, corner, 90, 90)
						myGP.AddArc(0, 0, corner, corner, 180, 90)
						myGP.AddArc(Me.Width - corner, 0, corner, corner, 270, 90)
						myGP.AddArc(Me.Width - corner, Me.Height - corner, corner, corner, 0, 90)
						myGP.CloseFigure()
					Case Style.Cricle
						myGP.AddEllipse(0, 0, Me.Width, Me.Height)
					Case Style.OvalBar
						capGap = Me.Width - (Oval_size() * 2)
						' Full-height caps: on 176x64 the boxes span 0..64 and 112..176, so the
						' region touches all four edges.
						myGP.AddArc(New Rectangle(0, 0, Oval_size, Oval_size), 90, 180)
						myGP.AddArc(New Rectangle(capGap + Oval_size, 0, Oval_size, Oval_size), 270, 180)
						myGP.CloseFigure()
					Case Style.Rectangle
						myGP.AddRectangle(New Rectangle(0, 0, Me.Width, Me.Height))
				End Select
			End If

			Return myGP
		End Function
		''' <summary>
		''' Gives the OvalBar end-cap diameter and the base of the icon position.
		''' </summary>
		Public Function Oval_size() As Integer
			Return Me.Height
		End Function

		Private Sub _MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
			' Repaints only on entering hover, not on every move; while pressed, moves keep the
			' DOWNED look until MouseUp.
			If BTNSTATE = xpBTNENUM.DOWNED Or BTNSTATE = xpBTNENUM.MOVING Then Exit Sub

			BTNSTATE = xpBTNENUM.MOVING
			xpOnpaint()

		End Sub
		Private Sub _MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
			BTNSTATE = xpBTNENUM.Normal
			xpOnpaint()
		End Sub
		Private Sub _MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
			' Calls xpOnpaint directly, because a system paint would reset BTNSTATE to Normal.
			BTNSTATE = xpBTNENUM.DOWNED
			xpOnpaint()
		End Sub

		Private Sub _MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
			' Release returns to the hover look rather than Normal; MouseLeave brings back Normal.
			BTNSTATE = xpBTNENUM.MOVING
			xpOnpaint()
		End Sub
		Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
			MyBase.OnResize(e)
			' The invalidation leads to OnPaint, which redraws in the Normal look with paths at
			' the new size.
			Invalidate()
		End Sub

		Protected Overrides Sub OnForeColorChanged(ByVal e As System.EventArgs)
			MyBase.OnForeColorChanged(e)
			Invalidate()
		End Sub

		''' <summary>
		''' Clears the focus flag that the Enter handler sets.
		''' </summary>
		Private Sub _LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
			MeActive = False
			xpOnpaint()
		End Sub
		Private Sub _Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
			MeActive = True
			xpOnpaint()
		End Sub

		Private Sub matrixprintButton_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
			'建立异常
			Try
				Dim int As Short
				int = CShort("asdas")
			Catch ex As Exception

			End Try
			' Caption reads Text, so these branches copy between the same property; when both are
			' empty the control's Name becomes the caption.
			If Caption Is String.Empty Then
				If Text IsNot String.Empty Then
					Caption = Text
				Else
					Caption = Me.Name
				End If
			ElseIf Text Is String.Empty Then
				Text = Caption
			Else

			End If
		End Sub

		''' <summary>
		''' Returns True once the PNG is saved, and False when it could not be written.
		''' </summary>
		Public Function print() As Boolean
			Dim GR As Graphics
			Try
				' If no Graphics can be created, the function exits and returns the default False.
				GR = Me.CreateGraphics
			Catch ex1 As Exception
				Exit Function
			End Try
			' The top-left pixel's color becomes transparent, and the result is stored back
			' through the Image setter, which clamps and repaints, so Image stays modified after
			' print. A 40x20 image on a 100x30 control is drawn at (30,5).
			If Not Image Is Nothing Then
				Dim im As New Bitmap(Image)
				im.MakeTransparent(im.GetPixel(0, 0))
				Image = im
				GR.DrawImage(Image, CInt((Me.Width - Image.Width) / 2), CInt((Me.Height - Image.Height) / 2))
			End If
			'写入为图片
			Dim bmp2 As New Bitmap(Me.Width, Me.Height)
			Dim g As Graphics = Graphics.FromImage(bmp2)
			' GetHdc locks each Graphics, so both handles are released before either Graphics is
			' disposed.
			Dim dsthdc As IntPtr = g.GetHdc
			Dim srchdc As IntPtr = GR.GetHdc
			' This call copies the control's on-screen pixels into bmp2.
			BitBlt(dsthdc, 0, 0, Me.Width, Me.Height, srchdc, 0, 0, SRCCOPY)
			GR.ReleaseHdc(srchdc)
			g.ReleaseHdc(dsthdc)

			Try
				' Caption is part of the file name, so buttons with the same caption overwrite
				' each other's snapshot.
				bmp2.Save("D:\Belgelerim\Desktop\COOL SENDER 3.0\ToolBarPicassa" & Caption & ".png", System.Drawing.Imaging.ImageFormat.Png)
				print = True
			Catch ex2 As Exception

			End Try
			bmp2.Dispose()
			g.Dispose()
			GR.Dispose()
		End Function
		''' <summary>
		''' Declares the GDI BitBlt used by print.
		''' </summary>
		<DllImport("gdi32.dll", EntryPoint:="BitBlt", SetLastError:=True, CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
		Private Shared Function BitBlt(ByVal pHdc As IntPtr, ByVal iX As Integer, ByVal iY As Integer, ByVal iWidth As Integer, ByVal iHeight As Integer, ByVal pHdcSource As IntPtr, ByVal iXSource As Integer, ByVal iYSource As Integer, ByVal dw As Integer) As Boolean
		End Function
		Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
			MyBase.OnTextChanged(e)
			' Because Caption writes Text, this assigns the same string back before redrawing.
			Caption = Text
			xpOnpaint()
		End Sub
		Private Sub matrixprintButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
			' A re-enabled button shows no active frame until it receives focus again.
			MeActive = False
			xpOnpaint()
		End Sub


	End Class

#End Region

End Namespace
