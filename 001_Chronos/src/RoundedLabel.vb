' Draws a Label's background as a rounded rectangle with a vertical, glare-like shading and a
' light border. The constructor sets a color, a style and a radius. BackgroundColor and
' BackgroundStyle repaint at once, but Radius does not, so a new radius shows only at the next
' repaint. OnPaintBackground picks the gradient direction from the style, shapes it with a Blend
' that uses Radius, and draws through the rounded-rectangle extension methods from the imported
' module.
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports Base.Extensions.RoundedRectangle

Public Class RoundedLabel
    Inherits Label

    Private prv_colBackgroundColor As Color
    Private prv_Radius As Integer
    Private prv_BackgroundStyle As BackgroundType

    ''' <summary>
    ''' Convex runs from white at the top to BackgroundColor at the bottom. Every other value
    ''' reverses that order.
    ''' </summary>
    Enum BackgroundType
        Convex = 0
        Concav = 1
    End Enum

    Sub New()
        prv_colBackgroundColor = System.Drawing.Color.DarkGray
        prv_BackgroundStyle = BackgroundType.Convex
        prv_Radius = 10
    End Sub

    <DebuggerBrowsable(DebuggerBrowsableState.Collapsed)>
    Public Property BackgroundColor As Color
        Get
            Return prv_colBackgroundColor
        End Get
        Set(value As Color)
            prv_colBackgroundColor = value
            Invalidate()
        End Set
    End Property

    Public Property Radius As Integer
        Get
            Return prv_Radius
        End Get
        Set(value As Integer)
            prv_Radius = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Collapsed)>
    Public Property BackgroundStyle As BackgroundType
        Get
            Return prv_BackgroundStyle
        End Get
        Set(value As BackgroundType)
            prv_BackgroundStyle = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        MyBase.OnPaintBackground(e)
        Dim g As Graphics = e.Graphics

        ' Anti-aliasing smooths the curved corners of the fill and the border.
        g.SmoothingMode = SmoothingMode.AntiAlias

        'Create background brush
        Dim b As LinearGradientBrush
        Select Case prv_BackgroundStyle
            Case BackgroundType.Convex
                ' Both points share the horizontal center, so the gradient runs straight from top
                ' to bottom.
                b = New LinearGradientBrush(New Point(Width \ 2, 0), _
                     New Point(Width \ 2, Height), _
                     Color.White, _
                     prv_colBackgroundColor)

            Case Else
                b = New LinearGradientBrush(New Point(Width \ 2, 0), _
                     New Point(Width \ 2, Height), _
                     prv_colBackgroundColor, _
                     Color.White)

        End Select

        'Use Blend to have the glare effect
        Dim blend As New Blend()

        ' Positions come from Radius over Height. With Height 30 and Radius 10 they are 0.333 and
        ' 0.667.
        Dim relativeIntensity As Single = CSng(Radius / Height)
        Dim relativeIntensity_end As Single = CSng((Height - Radius) / Height)

        ' The factor is the share of the end color. It ramps from 0 to 0.5 across the top band,
        ' holds 0.5 through the middle, and reaches 1 across the bottom band.
        blend.Factors = New Single() {0.0F, 0.5F, 0.5F, 1.0F}
        blend.Positions = New Single() {0.0F, relativeIntensity, relativeIntensity_end, 1.0F}

        b.Blend = blend

        'Draw background
        g.FillRoundedRectangle(b, 0, 0, Width - 1, Height, Radius)
        b.Dispose()

        'Draw border
        Using borderPen As New Pen(ControlPaint.Light(SystemColors.InactiveBorder, 0.0F))
            ' The border uses the same bounds as the fill, so the outline follows the shaded
            ' shape.
            g.DrawRoundedRectangle(borderPen, 0, 0, Width - 1, Height, Radius)
        End Using

    End Sub


End Class
