''' <summary>
''' Label in the Tango colours of its Priority: background and text from the level's ColorPack, a
''' one-pixel border in its border colour, the text laid out inside Padding by TextAlignment.
''' </summary>
Public Class PriorityLabel
    Inherits Label

    Private prv_priority As PriorityLevel = PriorityLevel.None
    Private prv_textAlignment As StringAlignment = StringAlignment.Near

    Public Sub New()
        AutoSize = True
        ApplyColors()
    End Sub

    Public Property Priority As PriorityLevel
        Get
            Return prv_priority
        End Get
        Set(value As PriorityLevel)
            prv_priority = value
            ApplyColors()
        End Set
    End Property

    Public Property TextAlignment As StringAlignment
        Get
            Return prv_textAlignment
        End Get
        Set(value As StringAlignment)
            prv_textAlignment = value
            Invalidate()
        End Set
    End Property

    Private Sub ApplyColors()
        Dim pack = Tango.Colors.GetColorPack(prv_priority)
        BackColor = pack.Background
        ForeColor = pack.Foreground
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim pack = Tango.Colors.GetColorPack(prv_priority)
        e.Graphics.Clear(pack.Background)
        Dim area As New Rectangle(Padding.Left, Padding.Top, ClientSize.Width - Padding.Horizontal, ClientSize.Height - Padding.Vertical)
        Using sf As New StringFormat With {.Alignment = prv_textAlignment, .LineAlignment = StringAlignment.Near},
              brush As New SolidBrush(pack.Foreground),
              pen As New Pen(pack.Border)
            e.Graphics.DrawString(Text, Font, brush, area, sf)
            e.Graphics.DrawRectangle(pen, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
        End Using
    End Sub
End Class
