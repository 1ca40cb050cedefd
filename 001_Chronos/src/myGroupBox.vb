' Draws a GroupBox with a solid frame in a chosen color and its caption over the top edge. The
' base painting is not called, so this replaces the default drawing. The BorderColor setter does
' not invalidate, so a new color appears at the next repaint.
Imports System
Imports System.Drawing
Imports System.Windows
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Public Class myGroupBox
    Inherits GroupBox

    Private prv_borderColor As Color = Color.Black

    Public Property BorderColor() As Color
        Get
            Return Me.prv_borderColor
        End Get
        Set(value As Color)
            Me.prv_borderColor = value
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim tSize As Size = System.Windows.Forms.TextRenderer.MeasureText(Me.Text, Me.Font)
        Dim borderRect As Rectangle = Me.ClientRectangle
        ' The frame's top moves down by half the caption height so the line runs through the
        ' caption's middle. A 16-pixel caption shifts it down 8 pixels, and the height shrinks by
        ' 8.
        borderRect.Y = borderRect.Y + tSize.Height \ 2
        borderRect.Height = borderRect.Height - tSize.Height \ 2
        ControlPaint.DrawBorder(e.Graphics, borderRect, Me.prv_borderColor, ButtonBorderStyle.Solid)
        Dim textRect As Rectangle = Me.ClientRectangle
        ' The caption sits 6 pixels in from the left edge.
        textRect.X = textRect.X + 6
        textRect.Width = tSize.Width
        textRect.Height = tSize.Height
        ' Filling the caption rectangle with BackColor hides the frame line behind the text.
        Using backBrush As New SolidBrush(Me.BackColor)
            e.Graphics.FillRectangle(backBrush, textRect)
        End Using
        Using foreBrush As New SolidBrush(Me.ForeColor)
            e.Graphics.DrawString(Me.Text, Me.Font, foreBrush, textRect)
        End Using
    End Sub
End Class
