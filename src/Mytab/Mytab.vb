'///////////////////////////////////////////////////////////
' 一个VB.net实现的office XP——Style的tab页控件和导航控件.

Imports System
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Windows.forms
Imports System.IO
Imports Microsoft.Win32

Namespace Mytab

    ''' <summary>
    ''' Style, xpBTNENUM and VState are declared here but none of them is referenced by MyPanel.
    ''' </summary>
    Public Enum Style
        Xp
        OvalBar
        Rectangle
        Cricle
    End Enum

    ''' <summary>
    ''' Members start at 1, so an uninitialised xpBTNENUM variable, which defaults to zero, matches
    ''' none of them.
    ''' </summary>
    Public Enum xpBTNENUM
        Normal = 1
        MOVING = 2
        DOWNED = 3
    End Enum

    Public Enum VState
        Tip1
        Tip2
    End Enum

End Namespace
''' <summary>
''' MyPanel fills itself with a vertical gradient and draws one or two rectangular borders,
''' repainting immediately whenever a border property changes.
''' </summary>
Public Class MyPanel

    Private _bordercolor As Color = SystemColors.ControlLightLight
    Private _bordercolor2 As Color = SystemColors.ControlDark
    ''' <summary>
    ''' Border count; the Borderline setter keeps it at 1 or 2, and only the value 2 draws the
    ''' second border.
    ''' </summary>
    Private _BORDERLiNE As Integer = 1


    Public Sub New()
        InitializeComponent()
    End Sub

    '开始控件更新
    Protected Overloads Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Any exception raised while painting is caught and ignored, so a failed paint raises
        ' nothing to the caller.
        Try

            Dim G As Graphics
            ' Falls back to drawing directly on the control when the event arguments carry no
            ' Graphics.
            If e.Graphics Is Nothing Then
                G = Me.CreateGraphics()
            Else
                G = e.Graphics
            End If
            G.TextRenderingHint = TextRenderingHint.ClearTypeGridFit
            G.SmoothingMode = SmoothingMode.HighSpeed
            G.CompositingMode = CompositingMode.SourceOver
            G.CompositingQuality = CompositingQuality.HighSpeed
            G.InterpolationMode = InterpolationMode.HighQualityBicubic

            Dim PATH As New System.Drawing.Drawing2D.GraphicsPath(System.Drawing.Drawing2D.FillMode.winding)
            Dim PATH2 As New System.Drawing.Drawing2D.GraphicsPath(System.Drawing.Drawing2D.FillMode.winding)

            ' PATH lies inside the client area; for a width of 100 it spans x 0 to 99.
            PATH.AddRectangle(New Rectangle(0, 0, Me.Width - 1, Me.Height - 1))
            PATH.CloseAllFigures()
            ' PATH2 is shifted one pixel right and down at full size, so for a width of 100 it
            ' spans x 1 to 101 and only its top and left edges are visible.
            PATH2.AddRectangle(New Rectangle(1, 1, Me.Width, Me.Height))
            PATH2.CloseAllFigures()
            ' An angle of 90 runs the gradient from BackColor at the top to Silver at the bottom.
            Dim BGB As New _
            System.Drawing.Drawing2D.LinearGradientBrush( _
            New Rectangle(0, 0, Me.Width, Me.Height), Me.BackColor, _
            System.Drawing.Color.Silver, 90, True)
            G.FillPath(BGB, PATH)
            Using border As New Pen(Me._bordercolor, 1)
                G.DrawPath(border, PATH2)
            End Using

            ' With two borders, the second colour outlines the outer edge at 0 to Width-1, inside
            ' the first border's offset lines.
            If Me._BORDERLiNE = 2 Then

                Using border2 As New Pen(Me._bordercolor2, 1)
                    G.DrawPath(border2, PATH)
                End Using

            End If
            BGB.Dispose()
            PATH.Dispose()
            PATH2.Dispose()


        Catch exp As Exception


        End Try
    End Sub

    Public Property BorderColor() As Color
        Get
            Return Me._bordercolor
        End Get
        Set(ByVal Value As Color)


            Me._bordercolor = Value
            ' Repaints at once by calling OnPaint with a temporary Graphics rather than waiting
            ' for a paint message.
            Using G As Graphics = Me.CreateGraphics()
                Me.OnPaint(New PaintEventArgs(G, New Rectangle(0, 0, Me.Width, Me.Height)))
            End Using


        End Set
    End Property

    Public Property BorderColor2() As Color
        Get
            Return Me._bordercolor2
        End Get
        Set(ByVal Value As Color)


            Me._bordercolor2 = Value
            Using G As Graphics = Me.CreateGraphics()
                Me.OnPaint(New PaintEventArgs(G, New Rectangle(0, 0, Me.Width, Me.Height)))
            End Using

        End Set
    End Property

    Public Property Borderline() As Integer
        Get
            Return Me._BORDERLiNE
        End Get
        Set(ByVal Value As Integer)
            ' Values outside 1 to 2 are ignored without error, keeping the old value and skipping
            ' the repaint.
            If Value >= 1 And Value <= 2 Then
                Me._BORDERLiNE = Value
                Using G As Graphics = Me.CreateGraphics()
                    Me.OnPaint(New PaintEventArgs(G, New Rectangle(0, 0, Me.Width, Me.Height)))
                End Using
            End If
        End Set
    End Property

End Class
