''' <summary>
''' Draws a group box as a rounded panel filled with a vertical gradient or a flat color, with one
''' or two outlines and a caption drawn over a strip of the back color. The fields hold the colors,
''' outline count, flat style and caption padding, and OnPaint reads them to build two rounded paths
''' one pixel apart. Every setter except isflatstyle repaints at once by calling OnPaint with a
''' Graphics from CreateGraphics. The Borderline setter repaints only when it accepts the new value.
''' </summary>
Public Class Mygroupbox
    Inherits System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Extra pixels added to the width of the caption strip in OnPaint, so the strip reaches past
    ''' the estimated text width.
    ''' </summary>
    Private _add As Integer = 4
#Region "Properties"
    Private _bordercolor As Color = System.Drawing.SystemColors.ControlLightLight
    Private _bordercolor2 As Color = System.Drawing.SystemColors.ControlDark
    ''' <summary>
    ''' Number of outlines: 1 draws only the inner path in _bordercolor, and 2 also draws the outer
    ''' path in _bordercolor2.
    ''' </summary>
    Private _BORDERLiNE As Integer = 1
    Public Property isflatstyle() As Boolean
        Get
            Return _fs
        End Get
        Set(ByVal value As Boolean)
            _fs = value
        End Set
    End Property
    Private _fs As Boolean = False
    Public Property AdditionSpace() As Integer
        Get
            Return _add
        End Get
        Set(ByVal value As Integer)
            _add = value
            ' Repaints at once through a Graphics created here, which the Using block disposes
            ' after OnPaint returns; the clip rectangle covers the whole control.
            Using g As Graphics = Me.CreateGraphics
                OnPaint(New System.Windows.Forms.PaintEventArgs(g, New Rectangle(0, 0, Me.Width, Me.Height)))
            End Using
        End Set
    End Property
    Public Property BorderColor() As Color
        Get
            Return _bordercolor
        End Get
        Set(ByVal value As Color)
            _bordercolor = value
            Using g As Graphics = Me.CreateGraphics
                OnPaint(New System.Windows.Forms.PaintEventArgs(g, New Rectangle(0, 0, Me.Width, Me.Height)))
            End Using
        End Set
    End Property
    Public Property BorderColor2() As Color
        Get
            Return _bordercolor2
        End Get
        Set(ByVal value As Color)
            _bordercolor2 = value
            Using g As Graphics = Me.CreateGraphics
                OnPaint(New System.Windows.Forms.PaintEventArgs(g, New Rectangle(0, 0, Me.Width, Me.Height)))
            End Using
        End Set
    End Property
    Public Property Borderline() As Integer
        Get
            Return _BORDERLiNE
        End Get
        Set(ByVal value As Integer)

            ' Values other than 1 or 2 are ignored, keeping the old count and skipping the
            ' repaint.
            If value >= 1 And value <= 2 Then
                _BORDERLiNE = value
                Using g As Graphics = Me.CreateGraphics
                    OnPaint(New System.Windows.Forms.PaintEventArgs(g, New Rectangle(0, 0, Me.Width, Me.Height)))
                End Using
            End If

        End Set
    End Property
#End Region
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics
        ' Falls back to a new Graphics when the event arguments carry none.
        If e.Graphics Is Nothing Then
            g = Me.CreateGraphics()
        Else
            g = e.Graphics
        End If
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        g.SmoothingMode = Drawing.Drawing2D.SmoothingMode.HighSpeed
        g.CompositingMode = Drawing.Drawing2D.CompositingMode.SourceOver
        g.CompositingQuality = Drawing.Drawing2D.CompositingQuality.HighSpeed
        g.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
        Dim path As New Drawing.Drawing2D.GraphicsPath(Drawing.Drawing2D.FillMode.Winding)
        Dim path2 As New Drawing.Drawing2D.GraphicsPath(Drawing.Drawing2D.FillMode.Winding)
        ' Outer path: four 10x10 corner arcs joined into a rounded rectangle whose top edge is
        ' Font.Size pixels down, so the caption sits across the border, and whose right and bottom
        ' edges end at Width-2 and Height-3.
        path.AddArc(0, Me.Font.Size, 10, 10, 180, 90)
        path.AddArc((Me.Width - 12), Me.Font.Size, 10, 10, 270, 90)
        path.AddArc(Me.Width - 12, Me.Height - 13, 10, 10, 0, 90)
        path.AddArc(0, Me.Height - 13, 10, 10, 90, 90)
        path.CloseAllFigures()
        ' Inner path: the same shape shifted one pixel right and down, so with Borderline 2 the
        ' two outlines lie side by side.
        path2.AddArc(1, Me.Font.Size + 1, 10, 10, 180, 90)
        path2.AddArc((Me.Width - 11), Me.Font.Size + 1, 10, 10, 270, 90)
        path2.AddArc(Me.Width - 11, Me.Height - 12, 10, 10, 0, 90)
        path2.AddArc(1, Me.Height - 12, 10, 10, 90, 90)
        path2.CloseAllFigures()
        Dim lgb As Drawing2D.LinearGradientBrush
        If isflatstyle Then
            ' Both stops are BackColor, so the flat style fills with one plain color; otherwise
            ' the fill runs from BackColor at the top to Silver at the bottom.
            lgb = New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height), Me.BackColor, Me.BackColor, 90, True)

        Else
            lgb = New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, Me.Width, Me.Height), Me.BackColor, Color.Silver, 90, True)

        End If
        g.FillPath(lgb, path)
        Using border As New Pen(_bordercolor, 1), border2 As New Pen(_bordercolor2, 1)
            g.DrawPath(border, path2)
            If _BORDERLiNE = 2 Then g.DrawPath(border2, path)
        End Using
        Using strip As New SolidBrush(Me.BackColor), textBrush As New SolidBrush(Me.ForeColor)
            ' Covers the border behind the caption with BackColor, estimating the width from the
            ' character count: 10 characters at Font.Size 8.25 give 10 * (8.25 / 3.14 * 2) + 4 =
            ' 56.55, rounded to 57 pixels. The height is twice Font.Size.
            g.FillRectangle(strip, 10, 0, CInt(Me.Text.Length * (Me.Font.Size / 3.14 * 2) + _add), Me.Font.Size * 2)
            g.DrawString(Me.Text, Me.Font, textBrush, 10, 0)
        End Using
        lgb.Dispose()
        path.Dispose()
        path2.Dispose()
    End Sub

End Class
