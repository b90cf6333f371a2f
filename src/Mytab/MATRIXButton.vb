' Draws a custom-painted WinForms button whose look comes from a shape style, a view state that
' picks one or two gradient bands, a colour pair for each mouse state, an optional full-size
' background image and an optional small icon. Mouse handlers move a private state field between
' Normal, MOVING and DOWNED, and focus handlers set an active flag; each handler then calls
' xpOnpaint, which draws straight onto the control through CreateGraphics. OnPaint instead resets
' the state to Normal and draws with the paint event's Graphics. CreateGP2 supplies both the path
' that becomes the control's Region and the path of its one-pixel outline, and most property
' setters repaint at once.
Option Strict Off
Option Explicit On 
Imports System.ComponentModel
Namespace Mytab
''' <summary>
''' Most colour and style properties repaint as soon as they are set; ActiveColor, ActiveAlpha,
''' HoverColor, HoverAlpha and btnimage only store the value and take effect at the next repaint.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button)), DescriptionAttribute("MATRIX Button Control"), DefaultEvent("Click")> Public Class MATRIXButton
    ''' <summary>
    ''' Icon image, shrunk by the Image setter so it is no larger than the control's size at the
    ''' time it was set; it is drawn at 16x16 only when ViewImage is True and no background image is
    ''' set.
    ''' </summary>
    Private _image As Image
    ''' <summary>
    ''' Background image; when set, xpOnpaint stretches it over the whole control and skips the
    ''' gradients, outline, icon and Region shaping.
    ''' </summary>
    Private bimage As Image
    Private _Text As String = Me.Name
#Region " 建構函式 "
    ''' <summary>
    ''' Styles are set before InitializeComponent runs: UserPaint and ResizeRedraw send every resize
    ''' and paint through OnPaint, and SupportsTransparentBackColor lets xpOnpaint set BackColor to
    ''' Transparent in background-image mode.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        '設定文字預設值
        MyBase.Text = Me.Name
        ''重繪畫面( 清除萬相 ) 
        '自動加倍緩衝 
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        '緩衝繪圖
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, False)
        '使用者長寬改變時
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        '自行控制繪圖
        Me.SetStyle(ControlStyles.UserPaint, True)
        '支援透明背景色
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)

        '初始化表單
        InitializeComponent()
    End Sub
    <Browsable(True)> Public Property btnimage() As Image
        Get
            Return bimage
        End Get
        Set(ByVal Value As Image)
            bimage = Value
        End Set
    End Property


    ''是否支持自訂視類型
    Dim _ViewState As VState

    ''' <summary>
    ''' Selects the background layout: Tip1 fills one top-to-bottom gradient, Tip2 two mirrored
    ''' half-height bands with a centre line; any other value leaves the background unfilled.
    ''' </summary>
    <Browsable(True)> Public Property VievState() As VState
        Get
            Return _ViewState
        End Get
        Set(ByVal Value As VState)
            _ViewState = Value
            Refresh()
        End Set
    End Property
    ''' <summary>
    ''' Each state has a colour pair, 1 for the top and 2 for the bottom of a gradient band: move
    ''' colours are used while hovering, normal colours at rest and down colours while pressed; Tip2
    ''' reverses each pair in its lower band.
    ''' </summary>
    Private _mousemove1 As Color = System.Drawing.Color.FromArgb(243, 243, 243)
    Private _mousemove2 As Color = System.Drawing.Color.FromArgb(243, 243, 243)
    Private _mousenormal1 As Color = System.Drawing.Color.FromArgb(243, 243, 243)
    Private _mousenormal2 As Color = System.Drawing.Color.Silver
    Private _mousedown2 As Color = System.Drawing.Color.DarkGray
    Private _mousedown1 As Color = System.Drawing.Color.Silver
    <Browsable(True)> Public Property MoveColor1() As Color
        Get
            Return _mousemove1
        End Get
        Set(ByVal Value As Color)
            _mousemove1 = Value
            Refresh()
        End Set
    End Property
    <Browsable(True)> Public Property MoveColor2() As Color
        Get
            Return _mousemove2
        End Get
        Set(ByVal Value As Color)
            _mousemove2 = Value
            Refresh()
        End Set
    End Property
    <Browsable(True)> Public Property Movenormal1() As Color
        Get
            Return _mousenormal1
        End Get
        Set(ByVal Value As Color)
            _mousenormal1 = Value
            Refresh()
        End Set
    End Property
    <Browsable(True)> Public Property Movenormal2() As Color
        Get
            Return _mousenormal2
        End Get
        Set(ByVal Value As Color)
            _mousenormal2 = Value
            Refresh()
        End Set
    End Property
    <Browsable(True)> Public Property Movedown1() As Color
        Get
            Return _mousedown1
        End Get
        Set(ByVal Value As Color)
            _mousedown1 = Value
            Refresh()
        End Set
    End Property
    <Browsable(True)> Public Property Movedown2() As Color
        Get
            Return _mousedown2
        End Get
        Set(ByVal Value As Color)
            _mousedown2 = Value
            Refresh()
        End Set
    End Property
#End Region
#Region "屬性 "
    ''按鈕標題
    <Browsable(True)> Public Property Caption() As String
        Get
            ' Caption has no storage of its own; it reads and writes Text, so setting either one
            ' changes both.
            Return Text
        End Get
        Set(ByVal Value As String)
            ' Repaints at once through CreateGraphics; when the text actually changes,
            ' OnTextChanged also runs and paints again.
            Text = Value
            xpOnpaint()
        End Set
    End Property

    ''樣式
    Private MyStyle As Style
    ''' <summary>
    ''' Chooses which outline CreateGP2 builds; a value outside the four handled styles gives an
    ''' empty path.
    ''' </summary>
    <Browsable(True)> Public Property ShapeStyle() As Style
        Get
            Return MyStyle
        End Get
        Set(ByVal Value As Style)
            MyStyle = Value
            xpOnpaint()
        End Set
    End Property
    ''設定按鈕圖片 
    <Browsable(True)> Public Property Image() As Image
        Get
            Return _image
        End Get
        Set(ByVal Value As Image)
            ''如果 image != null 
            If Not Value Is Nothing Then
                Dim bmpw As Integer
                Dim bmph As Integer
                bmpw = Value.Width
                bmph = Value.Height

                ''如果圖片大於按鈕文字部分
                If Value.Width > Me.Width Or Value.Height > Me.Height Then
                    If Value.Width > Me.Width Then
                        bmpw = Me.Width
                    End If

                    If Value.Height > Me.Height Then
                        bmph = Me.Height
                    End If

                    ' The clamp uses the size at assignment time; later resizes do not re-fit it,
                    ' though the icon is drawn at 16x16 in any case.
                    _image = New Bitmap(Value, New Size(bmpw, bmph))
                Else
                    _image = Value
                End If
                ''設定 Image 
            Else
                _image = Nothing
            End If
            xpOnpaint()
        End Set
    End Property
    ''設定滑過色
    Private _Hcover As Color = Color.SteelBlue
    ''' <summary>
    ''' ActiveColor is backed by _Acover, the colour of the frame DrawCoverorActive draws when
    ''' isCover is False.
    ''' </summary>
    <Browsable(True)> Public Property ActiveColor() As Color
        Get
            Return _Acover
        End Get
        Set(ByVal Value As Color)
            _Acover = Value
        End Set
    End Property
    ''設定滑過度
    Private _Aalpha As Integer = 100
    <Browsable(True), DefaultValue(100)> Public Property ActiveAlpha() As Integer
        Get
            Return _Aalpha
        End Get
        Set(ByVal Value As Integer)
            ' Clamped to 0–255 because DrawCoverorActive passes it straight to Color.FromArgb as
            ' the alpha, which rejects values outside that range; for example 300 is stored as 255
            ' and -5 as 0.
            If Value > 255 Then
                Value = 255
            End If
            If Value < 0 Then
                Value = 0
            End If
            _Aalpha = Value
        End Set
    End Property
    ''設定滑過色
    Private _Acover As Color = Color.FromArgb(243, 243, 243)
    ''' <summary>
    ''' HoverColor is backed by _Hcover, the frame colour DrawCoverorActive uses while the mouse is
    ''' over the button.
    ''' </summary>
    <Browsable(True)> Public Property HoverColor() As Color
        Get
            Return _Hcover
        End Get
        Set(ByVal Value As Color)
            _Hcover = Value
        End Set
    End Property


    ''設定按鈕是否顯示透明
    Private _Halpha As Integer = 100
    <Browsable(True), DefaultValue(100)> Public Property HoverAlpha() As Integer
        Get
            Return _Halpha
        End Get
        Set(ByVal Value As Integer)
            ' Same 0–255 clamp as ActiveAlpha, applied to the hover frame's alpha.
            If Value > 255 Then
                Value = 255
            End If
            If Value < 0 Then
                Value = 0
            End If
            _Halpha = Value
        End Set
    End Property
    ''設定按鈕是否顯示圖片
    Private _ViewImage As Boolean = False
    ''' <summary>
    ''' The icon is drawn only when this is True and Image holds a picture; otherwise the Image
    ''' value is kept but not shown.
    ''' </summary>
    <Browsable(True)> Public Property ViewImage() As Boolean
        Get
            Return _ViewImage
        End Get
        Set(ByVal Value As Boolean)
            _ViewImage = Value
            xpOnpaint()
        End Set
    End Property

#End Region
#Region " Onpaint "
    ''' <summary>
    ''' Current mouse state; only the mouse handlers set MOVING or DOWNED, while OnPaint, MouseLeave
    ''' and a repaint of a disabled button return it to Normal.
    ''' </summary>
    Private BTNSTATE As xpBTNENUM = (xpBTNENUM.Normal)
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ''不使用OnPaint事件時
        ''新增
        BTNSTATE = xpBTNENUM.Normal
        ' The state is reset to Normal first, so a system repaint shows the resting look until the
        ' next mouse event changes the state.
        xpOnpaint(e)
    End Sub
    ''自訂Paint事件 
    Public Function xpOnpaint(Optional ByVal e As System.Windows.Forms.PaintEventArgs = Nothing)
        ' g stays Nothing until a Graphics is obtained, so the Finally block disposes only a
        ' Graphics this method created itself, never the one owned by the paint event.
        Dim g As Graphics = Nothing
        Try
            Dim shapeRegion As Region
            ' Path 1 covers the full client area and becomes the window Region in gradient mode;
            ' the temporary path is disposed once the Region has been built from it.
            Using shape As Drawing2D.GraphicsPath = CreateGP2(1)
                shapeRegion = New Region(shape)
            End Using
            ''不使用OnPaint時 
            Try
                ' Without paint arguments the call came from a mouse, focus or property handler,
                ' so it draws through CreateGraphics; if that throws, the method returns without
                ' drawing.
                If e Is Nothing Then
                    g = Me.CreateGraphics
                Else
                    g = e.Graphics
                End If
            Catch ex As Exception
                Exit Function
            End Try

            ''如果使用 Image 
            If Not bimage Is Nothing Then
                ' Background-image mode: the image is rescaled to the current control size on
                ' every paint and the shape Region is not applied, so the control keeps whatever
                ' Region it already had.
                Me.BackColor = Color.Transparent
                Dim img As Bitmap = New Bitmap(bimage, New Size(Me.Width, Me.Height))
                If Me.Enabled Then
                    ' Normal draws the image; MOVING draws nothing from the image; DOWNED draws
                    ' the focus frame and then a greyed copy of the image over it.
                    Select Case BTNSTATE
                        Case xpBTNENUM.Normal : g.DrawImage(img, New Rectangle(0, 0, Me.Width, Me.Height))
                        Case xpBTNENUM.MOVING
                        Case xpBTNENUM.DOWNED
                            DrawCoverorActive(g, False)
                            ControlPaint.DrawImageDisabled(g, img, 0, 0, Color.Transparent)
                    End Select
                    ' Caption text is drawn over the image only when AutoScroll is True.
                    If Me.AutoScroll Then
                        DrawStringToCenter(g, Me.ForeColor)
                    End If
                Else
                    ' A disabled button gets a greyed image and a lightened caption colour
                    ' whatever the mouse state.
                    ControlPaint.DrawImageDisabled(g, img, 0, 0, Color.Transparent)

                    If Me.AutoScroll Then
                        DrawStringToCenter(g, ControlPaint.Light(Me.ForeColor, 1))
                    End If
                End If
                ' Both the scaled copy and the region are disposed here because this branch never
                ' hands the Region to the control.
                img.Dispose()
                shapeRegion.Dispose()

            Else
                Dim oldRegion As Region = Me.Region
                ' The new Region is assigned before the old one is disposed, so the control never
                ' holds a disposed Region; in this mode the control is clipped to the chosen
                ' shape.
                Me.Region = shapeRegion
                If Not oldRegion Is Nothing Then oldRegion.Dispose()
                g.Flush(Drawing2D.FlushIntention.Sync)
                g.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
                g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
                g.InterpolationMode = Drawing2D.InterpolationMode.High
                ' A disabled button is always painted in its resting colours, discarding any
                ' MOVING or DOWNED state set earlier.
                Try
                    ''如果是disable 
                    If Me.Enabled = False Then BTNSTATE = xpBTNENUM.Normal
                    Dim gb As Drawing2D.LinearGradientBrush
                    Dim gb2 As Drawing2D.LinearGradientBrush
                    Dim LineColor As Color
                    ''繪圖
                    Select Case _ViewState
                        Case VState.Tip1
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
                                    gb = New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height), ColorTemp1, ColorTemp2, 90, True)
                                Case xpBTNENUM.MOVING '滑過
                                    gb = New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height), _mousemove1, _mousemove2, 90, True)
                                Case xpBTNENUM.DOWNED ''當照下時
                                    gb = New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height), _mousedown1, _mousedown2, 90, True)
                            End Select

                        Case VState.Tip2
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
                                    ' Both Tip2 brushes span only the top half; because a gradient
                                    ' brush tiles, gb2 fills the lower half with its pattern
                                    ' repeated, running from colour 2 back to colour 1, so the two
                                    ' bands mirror each other at the centre.
                                    gb = New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height / 2), ColorTemp1, ColorTemp2, 90, True)
                                    gb2 = New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height / 2), Movenormal2, Movenormal1, 90, True)
                                    LineColor = Movenormal2

                                Case xpBTNENUM.MOVING  ''當滑過時
                                    gb = New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height / 2), _mousemove1, _mousemove2, 90, True)
                                    gb2 = New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height / 2), _mousemove2, _mousemove1, 90, True)
                                    LineColor = _mousemove2
                                Case xpBTNENUM.DOWNED  ''當照下時
                                    gb = New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height / 2), _mousedown1, _mousedown2, 90, True)
                                    gb2 = New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height / 2), _mousedown2, _mousedown1, 90, True)
                                    LineColor = _mousedown2
                            End Select

                    End Select

                    ' gb is Nothing when _ViewState is neither Tip1 nor Tip2, and the background
                    ' fill is then skipped.
                    If Not gb Is Nothing Then
                        ''根據樣式畫出底色 
                        Select Case _ViewState
                            Case VState.Tip1
                                g.FillRectangle(gb, New Rectangle(0, 0, Me.Width, Me.Height))
                            Case VState.Tip2
                                g.FillRectangle(gb, New Rectangle(0, 0, Me.Width, Me.Height / 2))
                                g.FillRectangle(gb2, New Rectangle(0, Me.Height / 2, Me.Width, Me.Height / 2))
                                ' The centre line's width scales with height: a 50-pixel button
                                ' gives a 1-pixel line, a 100-pixel button a 2-pixel line.
                                Using centreLine As New Pen(LineColor, Me.Height / 50)
                                    g.DrawLine(centreLine, 0, CSng(Me.Height / 2), Me.Width, CSng(Me.Height / 2))
                                End Using
                            Case Else
                        End Select
                        gb.Dispose()
                        ' gb2 is created only for Tip2, hence the check.
                        If Not gb2 Is Nothing Then gb2.Dispose()
                    End If
                    If Me.Enabled Then

                        Select Case BTNSTATE
                            Case xpBTNENUM.Normal
                                ' With focus (MeActive, set by Enter) the resting button gets the
                                ' active frame; hovering replaces it with the hover frame, and a
                                ' pressed button gets neither over its gradient.
                                If BTNSTATE = xpBTNENUM.Normal And MeActive Then
                                    DrawCoverorActive(g, False)
                                End If
                            Case xpBTNENUM.MOVING
                                DrawCoverorActive(g, True)
                            Case xpBTNENUM.DOWNED

                        End Select
                        DrawStringToCenter(g, Me.ForeColor)
                    Else
                        ' Disabled text uses the system ControlDark colour instead of ForeColor.
                        DrawStringToCenter(g, SystemColors.ControlDark)
                    End If
                    Select Case BTNSTATE
                        Case xpBTNENUM.Normal
                        Case xpBTNENUM.MOVING
                        Case xpBTNENUM.DOWNED
                    End Select
                    ''畫外邊方框
                    Using outline As New Pen(SystemColors.ControlDarkDark, 1), outlinePath As Drawing2D.GraphicsPath = CreateGP2(0)
                        ' Outline path 0 is inset one pixel from the Region path, so the one-pixel
                        ' pen is drawn inside the clipped area.
                        g.DrawPath(outline, outlinePath)
                    End Using
                    ''畫圖片
                    If _ViewImage And _image IsNot Nothing Then

                        ' The icon is forced to 16x16 and placed in the left cap: for a height of
                        ' 30, Oval_size()/2 - 7 and Height/2 - 7 both give 8, so it spans pixels 8
                        ' to 24 on each axis.
                        Dim iconBmp As Bitmap = New Bitmap(_image, New Size(16, 16))
                        g.DrawImage(iconBmp, New Rectangle(Oval_size() / 2 - 7, Me.Height / 2 - 7, 16, 16))
                        iconBmp.Dispose()
                    End If


                Catch ex As Exception
                End Try

            End If


        Catch ex As Exception

        Finally
            ' Only a Graphics created by CreateGraphics is disposed; the paint event's Graphics
            ' belongs to the caller.
            If e Is Nothing And Not g Is Nothing Then g.Dispose()
        End Try

    End Function


    Public Sub DrawStringToCenter(ByVal Graphics As System.Drawing.Graphics, ByVal color As Color)
        ''反鋸齒的文字方法 
        Dim brush As SolidBrush = New SolidBrush(color)
        Dim format As StringFormat = New StringFormat
        ' The caption is centred both ways in the full client rectangle on one line; NoWrap means
        ' long text is clipped instead of wrapped.
        format.FormatFlags = StringFormatFlags.NoWrap
        format.Alignment = StringAlignment.Center
        format.LineAlignment = StringAlignment.Center
        Graphics.DrawString(Me.Caption, Me.Font, brush, New RectangleF(0, 0, Me.Width, Me.Height), format)
        brush.Dispose()
        format.Dispose()
    End Sub
    ''畫Active或滑過的顏色
    Public Function DrawCoverorActive(ByVal gp As Graphics, ByVal isCover As Boolean)
        ' Draws a two-pixel frame inset about three pixels: isCover True takes the hover colour
        ' and HoverAlpha, False the active colour and ActiveAlpha; with the defaults both frames
        ' are translucent at alpha 100.
        With gp
            Dim frameColor As Color
            If isCover Then
                frameColor = Color.FromArgb(_Halpha, _Hcover)
            Else
                frameColor = Color.FromArgb(_Aalpha, _Acover)
            End If
            Using frame As New Pen(frameColor, 2)
                ' For a 100x30 button the rectangle is (3,3,95,25), so its right and bottom edges
                ' sit at x=98 and y=28.
                .DrawRectangle(frame, New Rectangle(3, 3, Me.Width - 5, Me.Height - 5))
            End Using
        End With
    End Function

#End Region
    ''' <summary>
    ''' Index 0 returns the outline path inset by one pixel; index 1 returns the full-size path used
    ''' for the Region; any other index, or an unlisted style, returns an empty path; the caller
    ''' disposes the result.
    ''' </summary>
    Public Function CreateGP2(ByVal index As Integer) As Drawing2D.GraphicsPath

        Dim Path As New Drawing2D.GraphicsPath(Drawing2D.FillMode.Winding)

        ''外圈
        If index = 0 Then
            Select Case MyStyle ''如果樣式是xp
                Case Style.Xp
                    ' Xp rounds each corner with a 5-pixel arc, traced bottom-left, top-left,
                    ' top-right, bottom-right, so CloseFigure joins them with straight edges.
                    Dim corner As Integer = 5
                    Path.AddArc(1, Me.Height - (corner + 1), corner, corner, 90, 90)
                    '1
                    Path.AddArc(1, 1, corner, corner, 180, 90)
                    '2
                    Path.AddArc(Me.Width - (corner + 1), 1, corner, corner, 270, 90)
                    '3
                    Path.AddArc(Me.Width - (corner + 1), Me.Height - corner - 1, corner, corner, 0, 90)
                    '4
                    Path.CloseFigure()
                Case Style.Cricle ''如果樣式是圓球 
                    ' The ellipse is fitted to the control, so a button that is not square gives
                    ' an oval.
                    Path.AddEllipse(1, 1, Me.Width - 2, Me.Height - 2)
                Case Style.OvalBar
                    ' For 176x64, capGap is 176 - 128 = 48, so the right cap starts at 48 + 64 =
                    ' 112 and the caps cover 0-64 and 112-176. When Width < 2 * Height the caps
                    ' overlap.
                    Dim capGap As Integer = Me.Width - Oval_size() * 2
                    ' The outline caps are shrunk by 2 and shifted by 1 so they sit inside the
                    ' Region built from path 1.
                    Path.AddArc(New Rectangle(1, 1, Oval_size() - 2, Oval_size() - 2), 90, 180)
                    '1
                    Path.AddArc(New Rectangle(capGap + Oval_size(), 1, Oval_size() - 2, Oval_size() - 2), 270, 180)
                    '2
                    Path.CloseFigure()
                Case Style.Rectangle ''如果樣式是方形 
                    Path.AddRectangle(New Rectangle(1, 1, Me.Width - 2, Me.Height - 2))
            End Select
        ElseIf index = 1 Then ''內圈一
            Select Case MyStyle ''如果樣式是xp
                Case Style.Xp
                    Dim corner As Integer = 5
                    ' Same four arcs as index 0 but touching the client edges, so the Region
                    ' reaches the control bounds along the straight sides.
                    Path.AddArc(0, Me.Height - (corner + 1), corner, corner, 90, 90)
                    '1
                    Path.AddArc(0, 0, corner, corner, 180, 90)
                    '2
                    Path.AddArc(Me.Width - corner, 0, corner, corner, 270, 90)
                    '3
                    Path.AddArc(Me.Width - corner, Me.Height - corner, corner, corner, 0, 90)
                    '4
                    Path.CloseFigure()
                Case Style.Cricle ''如果樣式是圓球 
                    Path.AddEllipse(0, 0, Me.Width, Me.Height)
                Case Style.OvalBar
                    Dim capGap As Integer = Me.Width - Oval_size() * 2
                    Path.AddArc(New Rectangle(0, 0, Oval_size(), Oval_size()), 90, 180)
                    '1
                    Path.AddArc(New Rectangle(capGap + Oval_size(), 0, Oval_size(), Oval_size()), 270, 180)
                    '2
                    Path.CloseFigure()
                Case Style.Rectangle ''如果樣式是方形 
                    Path.AddRectangle(New Rectangle(0, 0, Me.Width, Me.Height))
            End Select
        End If
        Return Path
    End Function

    ''' <summary>
    ''' Cap diameter for OvalBar and the basis of the icon position; it always equals the current
    ''' height.
    ''' </summary>
    Public Function Oval_size() As Integer
        Return Me.Height
    End Function

    Dim MeActive As Boolean = False
    Private Sub _MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' Repeated moves while hovering or pressed repaint nothing; only the first move from
        ' Normal switches to MOVING, and moving after a press keeps DOWNED until MouseUp or
        ' MouseLeave.
        If (BTNSTATE = xpBTNENUM.DOWNED) Or (BTNSTATE = xpBTNENUM.MOVING) Then Exit Sub
        BTNSTATE = xpBTNENUM.MOVING
        xpOnpaint()
    End Sub

    Private Sub _MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        ' Leaving the control returns it to the resting look even if the button is still pressed.
        BTNSTATE = xpBTNENUM.Normal
        xpOnpaint()
    End Sub

    Private Sub _MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        BTNSTATE = xpBTNENUM.DOWNED
        xpOnpaint()
    End Sub

    Private Sub _MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        ' After release the pointer is taken to be still over the button, so it returns to the
        ' hover look rather than Normal.
        BTNSTATE = xpBTNENUM.MOVING
        xpOnpaint()
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        ' Invalidate sends the next paint through OnPaint, which in gradient mode also rebuilds
        ' the Region from the new size.
        Me.Invalidate()
    End Sub


    Protected Overrides Sub OnForeColorChanged(ByVal e As EventArgs)
        MyBase.OnForeColorChanged(e)
        Me.Invalidate()
    End Sub

    Private Sub _LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        ' Enter sets MeActive and LostFocus clears it; xpOnpaint reads the flag only in the Normal
        ' state.
        MeActive = False
        xpOnpaint()
    End Sub

    Private Sub _Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        MeActive = True
        xpOnpaint()
    End Sub

    ''初始化按鈕顏色 
    Private Sub MATRIXButton_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Since Caption reads and writes Text, this only changes anything when the text is empty,
        ' falling back to the control's Name.
        If Caption Is String.Empty Then
            If Not Text Is String.Empty Then
                Caption = Text
            Else
                Caption = Me.Name
            End If
        Else
            If Text Is String.Empty Then
                Text = Caption
            End If
        End If
    End Sub


    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        ' Keeps Caption in step with Text; because Caption is Text, the assignment may paint once
        ' and the following call paints again.
        Caption = Text
        xpOnpaint()
    End Sub

    Private Sub MATRIXButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        ' Enabling or disabling drops the focus flag, so the active frame does not return until
        ' the control is entered again.
        MeActive = False
        xpOnpaint()
    End Sub



End Class
End Namespace
