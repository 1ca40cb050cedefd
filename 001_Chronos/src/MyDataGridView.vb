' Lets a DataGridView fill its background with a linear gradient instead of the standard
' background. Four properties hold the on/off switch, the direction and the two colors, and each
' setter invalidates the control so the next paint uses the new value. PaintBackground reads the
' same fields. When the switch is off it hands painting back to the base class. When it is on, it
' builds a gradient brush from the fields and fills the area being repainted.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Public Class MyDataGridView
    Inherits DataGridView

    Private m_GradientBackground As Boolean
    Private m_GradientOrientation As LinearGradientMode
    Private m_GradientStartColor As Color
    Private m_GradientEndColor As Color

    Public Sub New()
        ' These styles turn on owner drawing and double buffering, and keep all painting inside
        ' WM_PAINT, which cuts flicker when the gradient is redrawn. UpdateStyles applies them to
        ' a handle that already exists.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        UpdateStyles()

        '/////////////////////////////////////////////////////////////////////
        'Set Defaults
        GradientStartColor = Color.Black
        GradientEndColor = Color.Blue
        GradientOrientation = LinearGradientMode.ForwardDiagonal
        ' Off by default, so the grid looks like a plain DataGridView until the switch is set.
        GradientBackground = False
    End Sub

#Region " Properties Region "

    <Description("Turns ON/OFF Gradient.")>
    Public Property GradientBackground() As Boolean
        Get
            Return m_GradientBackground
        End Get
        Set(ByVal Value As Boolean)
            m_GradientBackground = Value
            Invalidate()
        End Set
    End Property

    <Description("Select Gradient Orientation.")>
    Public Property GradientOrientation() As LinearGradientMode
        Get
            Return m_GradientOrientation
        End Get
        Set(ByVal Value As LinearGradientMode)
            m_GradientOrientation = Value
            Invalidate()
        End Set
    End Property

    <Description("Starting Gradient Color.")>
    Public Property GradientStartColor() As Color
        Get
            Return m_GradientStartColor
        End Get
        Set(ByVal Value As Color)
            m_GradientStartColor = Value
            Invalidate()
        End Set
    End Property

    <Description("Ending Gradient Color.")>
    Public Property GradientEndColor() As Color
        Get
            Return m_GradientEndColor
        End Get
        Set(ByVal Value As Color)
            m_GradientEndColor = Value
            Invalidate()
        End Set
    End Property

#End Region

    Protected Overrides Sub PaintBackground(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal gridBounds As Rectangle)
        If Not m_GradientBackground Then
            MyBase.PaintBackground(graphics, clipBounds, gridBounds)
            Return
        End If
        ' The brush is sized to clipBounds, not gridBounds, so the gradient spans only the region
        ' being repainted. If only a 20-pixel strip is invalidated, that strip alone shows the
        ' full start-to-end color run.
        Dim gradientBrush As LinearGradientBrush = New LinearGradientBrush(clipBounds, m_GradientStartColor, m_GradientEndColor, m_GradientOrientation)
        graphics.FillRectangle(gradientBrush, clipBounds)
        gradientBrush.Dispose()
    End Sub
End Class
