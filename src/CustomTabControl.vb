' Provides a TabControl that draws its own tabs with two-color vertical gradients when
' DisplayManager is Framework, and hands tab drawing back to the system when it is Default.
' OnPaint first paints the parent's image behind the control through PaintTransparentBackground.
' It then draws each tab through PaintTab, which runs path, fill, border, text and image in turn.
' Last, it frames the selected page and redraws the selected tab on top. The four color properties
' are state read on every paint, each setter repaints at once, and GetTabRect supplies all tab
' geometry, so the ItemSize and Padding chosen by DisplayManager drive every drawing step.
#Region " Imports "
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.ComponentModel.Design
#End Region

<ToolboxBitmap(GetType(TabControl))> _
Public Class CustomTabControl

    Inherits TabControl

    ''' <summary>
    ''' Chooses who draws the tabs: Framework means this class paints them through OnPaint, Default
    ''' leaves painting to the system.
    ''' </summary>
    Public Enum TabControlDisplayManager
        [Default]
        Framework
    End Enum

#Region " Vars "

#Region " Property Vars "
    Private _TCC1 As Color
    Private _TCC2 As Color
    Private _TSC1 As Color
    Private _TSC2 As Color

    ''' <summary>
    ''' Starts as Framework, so the constructor always takes its custom-paint branch.
    ''' </summary>
    Private _DisplayManager As TabControlDisplayManager = TabControlDisplayManager.Framework
#End Region

#End Region

#Region " Properties "
    <DefaultValue(GetType(TabControlDisplayManager), "Framework"), _
    Category("Appearance")> Overloads Property DisplayManager() As TabControlDisplayManager
        Get
            Return _DisplayManager
        End Get
        Set(ByVal value As TabControlDisplayManager)
            _DisplayManager = value

            ' Framework turns UserPaint on so OnPaint runs, and fixes each tab at 70 by 21 pixels;
            ' Default turns UserPaint off, sets a zero ItemSize and wider padding, and lets the
            ' system draw the tabs.
            If _DisplayManager.Equals(TabControlDisplayManager.Framework) Then
                Me.SetStyle(ControlStyles.UserPaint, True)
                Me.ItemSize = New Size(70, 21)
                Me.Padding = New Point(1, 0)
            Else
                Me.ItemSize = New Size(0, 0)
                Me.Padding = New Point(6, 3)
                Me.SetStyle(ControlStyles.UserPaint, False)
            End If
        End Set

    End Property

    ''' <summary>
    ''' Gradient stops for unselected tabs and for the background painted when there is no parent or
    ''' at design time; tab_cap_color1 also pens unselected tab borders, and tab_cap_color2 outlines
    ''' the selected tab in OnPaint.
    ''' </summary>
    Public Property tab_cap_color1() As Color

        Get
            Return Me._TCC1
        End Get
        Set(ByVal value As Color)
            Me._TCC1 = value
            Me.Refresh()
        End Set

    End Property

    Public Property tab_cap_color2() As Color

        Get
            Return Me._TCC2
        End Get
        Set(ByVal value As Color)
            Me._TCC2 = value
            Me.Refresh()
        End Set

    End Property

    ''' <summary>
    ''' Gradient stops for the selected tab, used both by PaintTabBackground and by the overlay
    ''' OnPaint draws last.
    ''' </summary>
    Public Property tab_Sel_color1() As Color

        Get
            Return Me._TSC1
        End Get
        Set(ByVal value As Color)
            Me._TSC1 = value
            Me.Refresh()
        End Set

    End Property

    Public Property tab_Sel_color2() As Color

        Get
            Return Me._TSC2
        End Get
        Set(ByVal value As Color)
            Me._TSC2 = value
            Me.Refresh()
        End Set

    End Property

#End Region


    ''' <summary>
    ''' DoubleBuffer keeps the many overlapping fills from flickering, and ResizeRedraw repaints the
    ''' whole control on resize because tab and border positions depend on its size.
    ''' </summary>
    Sub New()

        ' Initialize settings.
        If _DisplayManager.Equals(TabControlDisplayManager.Framework) Then
            Me.SetStyle(ControlStyles.UserPaint, True)
            Me.ItemSize = New Size(70, 21)
            Me.Padding = New Point(1, 0)
        End If

        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)

        Me.ResizeRedraw = True

    End Sub


    ''' <summary>
    ''' Builds an open outline with left, top and right edges and no bottom; GraphicsPath joins
    ''' consecutive lines, so a tab at (2, 2) sized 70 by 21 traces (2, 23) up to (2, 2), across to
    ''' (23, 2) and on to (72, 2), then down to (72, 23). FillPath closes the figure along the
    ''' bottom when filling.
    ''' </summary>
    Private Function GetPath(ByVal index As Integer) As GraphicsPath

        ' Create path.
        Dim path As New GraphicsPath

        ' Init path.
        path.Reset()

        ' Vars.
        Dim rect As Rectangle = Me.GetTabRect(index)

        ' Add lines.
        path.AddLine(rect.Left, rect.Bottom, rect.Left, rect.Top)
        path.AddLine(rect.Left + rect.Height, rect.Top, rect.Right, rect.Top)
        path.AddLine(rect.Right, rect.Top, rect.Right, rect.Bottom)

        ' Z.
        Return path

    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        ' Paints what lies under the control before anything else, since the tabs cover only part
        ' of the tab strip.
        Me.PaintTransparentBackground(e.Graphics, Me.ClientRectangle)

        If Me.TabCount > 0 Then

            For i As Integer = 0 To Me.TabCount - 1
                ' Draw tabs
                Me.PaintTab(e, i)
            Next

        End If

        If Me.TabCount > 0 Then

            ' Falls back to the first page's bounds when nothing is selected; Inflate(2, 2) puts
            ' the frame two pixels outside the page, so a page at (4, 25) sized 192 by 71 gets a
            ' border at (2, 23) sized 196 by 75.
            Dim area As Rectangle = Me.TabPages(0).Bounds

            If Not Me.SelectedTab Is Nothing Then

                area = Me.SelectedTab.Bounds

            End If

            area.Inflate(2, 2)

            ControlPaint.DrawBorder(e.Graphics, area, Color.FromArgb(78, 135, 175), ButtonBorderStyle.Solid)

        End If

        ' With no selected tab there is nothing to overlay, for example an empty control whose
        ' SelectedIndex is -1.
        If Me.SelectedIndex < 0 Then
            Return
        End If

        ' Repaints the selected tab as a full rectangle over what PaintTab drew, so it appears in
        ' front with its own outline and bold text.
        Dim activeTab As Rectangle = Me.GetTabRect(Me.SelectedIndex)
        Dim activeColor As Brush = New LinearGradientBrush(activeTab, _
                                tab_Sel_color1, _
                                tab_Sel_color2, _
                                LinearGradientMode.Vertical)

        ' Fill Region
        e.Graphics.FillRectangle(activeColor, activeTab)
        Dim activeBorder As New Pen(tab_cap_color2)
        e.Graphics.DrawRectangle(activeBorder, activeTab)
        activeBorder.Dispose()
        activeColor.Dispose()
        Me.PaintTabText(e.Graphics, Me.SelectedIndex)
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal pevent As PaintEventArgs)
        ' At design time a gradient over the whole client area shows the control; at run time the
        ' parent's drawing shows through instead.
        If DesignMode Then

            'Colorful Designer Background
            Dim bBrush As LinearGradientBrush
            bBrush = New LinearGradientBrush(ClientRectangle, tab_cap_color1, tab_cap_color2, LinearGradientMode.Vertical)
            pevent.Graphics.FillRectangle(bBrush, ClientRectangle)
            bBrush.Dispose()
        Else
            PaintTransparentBackground(pevent.Graphics, ClientRectangle)

        End If
    End Sub

    Protected Sub PaintTransparentBackground(ByVal g As Graphics, ByVal clipRect As Rectangle)

        ' Without a parent there is nothing to show through, so the unselected-tab gradient fills
        ' the control.
        If (Parent Is Nothing) Then
            Dim bBrush As LinearGradientBrush
            bBrush = New LinearGradientBrush(ClientRectangle, tab_cap_color1, tab_cap_color2, LinearGradientMode.Vertical)
            g.FillRectangle(bBrush, ClientRectangle)
            bBrush.Dispose()
            Return
        End If

        ' Moves the clip into parent coordinates and translates the graphics by minus Location, so
        ' the parent paints at its usual coordinates and the part under this control lands at its
        ' origin; at Location (10, 40), the parent's point (10, 40) is drawn at (0, 0) here.
        clipRect.Offset(Location)
        Dim e As PaintEventArgs = New PaintEventArgs(g, clipRect)
        ' Restore in Finally puts back the transform and smoothing mode even if the parent's
        ' painting throws, so later drawing here is not shifted.
        Dim state As GraphicsState = g.Save()
        g.SmoothingMode = SmoothingMode.HighSpeed

        Try
            g.TranslateTransform(-Location.X, -Location.Y)
            InvokePaintBackground(Parent, e)
            InvokePaint(Parent, e)
        Finally
            g.Restore(state)
            clipRect.Offset(-Location.X, -Location.Y)
        End Try

    End Sub

    ''' <summary>
    ''' Fill comes before border so the outline stays visible, then text and image go on top; the
    ''' path is disposed here because GetPath creates a new one on each call.
    ''' </summary>
    Private Sub PaintTab(ByVal e As PaintEventArgs, ByVal index As Integer)

        ' Get Path.
        Dim path As GraphicsPath = Me.GetPath(index)

        ' Draw Tab
        Me.PaintTabBackground(e.Graphics, index, path)
        Me.PaintTabBorder(e.Graphics, index, path)

        ' Text
        Me.PaintTabText(e.Graphics, index)

        ' Image
        Me.PaintTabImage(e.Graphics, index)
        path.Dispose()

    End Sub

    Private Sub PaintTabBackground(ByVal graph As Graphics, ByVal index As Integer, ByVal path As GraphicsPath)

        Dim rect As Rectangle = Me.GetTabRect(index)
        ' Skips degenerate tabs, since a LinearGradientBrush cannot be built from a rectangle with
        ' zero width or height.
        If (rect.Height > 1 AndAlso rect.Width > 1) Then
            Dim background As Brush = New LinearGradientBrush(rect, tab_cap_color1, tab_cap_color2, LinearGradientMode.Vertical)

            ' Draw Selected Tab
            If index = Me.SelectedIndex Then
                background.Dispose()
                background = New LinearGradientBrush(rect, tab_Sel_color1, tab_Sel_color2, LinearGradientMode.Vertical)
            End If

            graph.FillPath(background, path)
            background.Dispose()
        End If
    End Sub

    Private Sub PaintTabBorder(ByVal graph As Graphics, ByVal index As Integer, ByVal path As GraphicsPath)

        Dim border As Pen = New Pen(tab_cap_color1)

        ' The selected tab gets the system ActiveBorder color instead of tab_cap_color1.
        If index = Me.SelectedIndex Then
            border.Dispose()
            border = New Pen(SystemColors.ActiveBorder)
        End If

        graph.DrawPath(border, path)
        border.Dispose()

    End Sub

    Private Sub PaintTabImage(ByVal graph As Graphics, ByVal index As Integer)

        ' Vars.
        Dim image As Image = Nothing

        ' Get image.
        If Me.TabPages(index).ImageIndex > -1 AndAlso Not Me.ImageList Is Nothing Then
            ' Draws only when the page has an image index and the control has an ImageList.
            image = Me.ImageList.Images(Me.TabPages(index).ImageIndex)
        End If

        ' Draw image.
        If Not image Is Nothing Then
            Dim rect As Rectangle = Me.GetTabRect(index)
            ' Places a square of side Height minus 2 near the tab's right edge at a fixed y of 4;
            ' a tab at x 2 sized 70 by 21 gets a 19 by 19 image at (47, 4).
            graph.DrawImage(image, rect.Right - rect.Height - 4, 4, rect.Height - 2, rect.Height - 2)
        End If

    End Sub

    Private Sub PaintTabText(ByVal graph As Graphics, ByVal index As Integer)

        ' Vars.
        Dim rectangle As Rectangle = Me.GetTabRect(index)
        ' Insets text 4 pixels on the left, 2 on the right and 1 at the top, so a tab at (2, 2)
        ' sized 70 by 21 gives a text box at (6, 3) sized 64 by 21; the format centers it
        ' vertically and ends long captions with an ellipsis.
        Dim textRect As New Rectangle(rectangle.Left + 4, rectangle.Top + 1, rectangle.Width - 6, rectangle.Height)
        Dim text As String = Me.TabPages(index).Text
        Dim format As New StringFormat

        format.Alignment = StringAlignment.Near
        format.LineAlignment = StringAlignment.Center
        format.Trimming = StringTrimming.EllipsisCharacter

        ' Text brush.
        Dim textBrush As Brush = Nothing

        ' Set brush.
        If Not Me.TabPages(index).Enabled Then
            ' Disabled pages get grey text.
            textBrush = SystemBrushes.ControlDark
        Else
            textBrush = SystemBrushes.ControlText
        End If

        ' Set font.
        Dim font As Font = Me.Font

        ' Only the selected tab gets a new bold Font, and only that one is disposed at the end,
        ' because Me.Font belongs to the control.
        If index = Me.SelectedIndex Then
            font = New Font(Me.Font, FontStyle.Bold)
        End If

        Dim newTextBounds As New RectangleF(textRect.X, textRect.Y, textRect.Width, textRect.Height)

        ' Paint string.
        graph.DrawString(text, _
                         font, textBrush, _
                         newTextBounds, format)
        format.Dispose()
        If index = Me.SelectedIndex Then font.Dispose()

    End Sub

End Class
