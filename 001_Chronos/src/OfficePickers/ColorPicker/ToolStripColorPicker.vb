Namespace OfficePickers.ColorPicker
    ''' <summary>
    ''' Split button that holds a colour: the drop-down offers a few colours and the colour dialog, a pick there
    ''' sets <see cref="Color"/> and raises SelectedColorChanged; the button part raises ButtonClick to apply the
    ''' current colour again. <see cref="ButtonDisplayStyle"/> decides what the button part shows.
    ''' </summary>
    Public Class ToolStripColorPicker
        Inherits ToolStripSplitButton

        ''' <summary>
        ''' Raised only when a colour is picked from the drop-down or the colour dialog (through
        ''' PickColor), so handlers can tell a user choice from a Color set in code.
        ''' </summary>
        Public Event SelectedColorChanged As EventHandler

        Private _color As Color = Color.Black
        ''' <summary>
        ''' With this default style, OnPaint draws the image with a 4 px colour bar under it.
        ''' </summary>
        Private _buttonDisplayStyle As ToolStripColorPickerDisplayType = ToolStripColorPickerDisplayType.UnderLineAndImage

        Public Sub New()
            ' Each of the six fixed colours becomes a drop-down item whose image is a 16x16 swatch
            ' filled with that colour.
            For Each c As KeyValuePair(Of String, Color) In {
                    New KeyValuePair(Of String, Color)("Schwarz", Color.Black), New KeyValuePair(Of String, Color)("Weiß", Color.White),
                    New KeyValuePair(Of String, Color)("Rot", Color.Red), New KeyValuePair(Of String, Color)("Grün", Color.Green),
                    New KeyValuePair(Of String, Color)("Blau", Color.Blue), New KeyValuePair(Of String, Color)("Gelb", Color.Yellow)}
                Dim swatch As New Bitmap(16, 16)
                Using g As Graphics = Graphics.FromImage(swatch)
                    g.Clear(c.Value)
                    ' Width and height 15 put the gray border on pixels 0 to 15, the outermost row
                    ' and column of the 16x16 bitmap.
                    g.DrawRectangle(Pens.Gray, 0, 0, 15, 15)
                End Using
                ' The lambda on the next line closes over col, so each item passes its own colour
                ' to PickColor.
                Dim col As Color = c.Value
                DropDownItems.Add(c.Key, swatch, Sub() PickColor(col))
            Next
            DropDownItems.Add(New ToolStripSeparator)
            ' This is the last item, placed after the separator, and it opens the full colour
            ' dialog.
            DropDownItems.Add("Weitere Farben...", Nothing, AddressOf MoreColors_Click)
        End Sub

        ''' <summary>The current colour; setting it in code raises no event.</summary>
        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
                ' Invalidate forces a repaint so the colour bar shows the new value at once.
                Invalidate()
            End Set
        End Property

        Public Property ButtonDisplayStyle As ToolStripColorPickerDisplayType
            Get
                Return _buttonDisplayStyle
            End Get
            Set(value As ToolStripColorPickerDisplayType)
                _buttonDisplayStyle = value
                Invalidate()
            End Set
        End Property

        Private Sub PickColor(c As Color)
            ' The property is set before the event is raised, so handlers that read Color already
            ' see the picked colour.
            Color = c
            RaiseEvent SelectedColorChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub MoreColors_Click(sender As Object, e As EventArgs)
            ' The dialog starts on the current colour with the custom-colour panel open; Cancel
            ' leaves Color unchanged and raises no event.
            Using dlg As New ColorDialog With {.Color = _color, .FullOpen = True}
                If dlg.ShowDialog() = DialogResult.OK Then PickColor(dlg.Color)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' Painting covers only the button part of the split button, shrunk by 3 px on the left
            ' and right and by 2 px at the top and bottom.
            Dim r As Rectangle = ButtonBounds
            r.Inflate(-3, -2)
            Dim showImage, showText, underline As Boolean
            ' A style not listed here leaves all three flags False, so only the base painting
            ' appears.
            Select Case _buttonDisplayStyle
                Case ToolStripColorPickerDisplayType.NormalImage : showImage = True
                Case ToolStripColorPickerDisplayType.NormalImageAndText : showImage = True : showText = True
                Case ToolStripColorPickerDisplayType.UnderLineAndImage : showImage = True : underline = True
                Case ToolStripColorPickerDisplayType.UnderLineAndText : showText = True : underline = True
                Case ToolStripColorPickerDisplayType.UnderLineTextAndImage : showImage = True : showText = True : underline = True
                Case ToolStripColorPickerDisplayType.UnderLineOnly : underline = True
                Case ToolStripColorPickerDisplayType.Text : showText = True
            End Select

            Dim content As Rectangle = r
            If underline Then
                ' The bar is 4 px high when an image or text shares the space; UnderLineOnly fills
                ' the whole inner rectangle. For example, with r.Height 18 the bar covers the
                ' bottom 4 px and content keeps 14 px.
                Dim barH As Integer = If(showImage OrElse showText, 4, r.Height)
                Using br As New SolidBrush(_color)
                    e.Graphics.FillRectangle(br, r.X, r.Bottom - barH, r.Width, barH)
                End Using
                ' The outline is one pixel narrower and shorter than the fill, so it stays inside
                ' the filled area.
                e.Graphics.DrawRectangle(Pens.Gray, r.X, r.Bottom - barH, r.Width - 1, barH - 1)
                content.Height -= barH
            End If
            If showImage AndAlso Image IsNot Nothing Then
                ' The icon square is the smallest of the content height, the content width and 16,
                ' centred vertically. For example, content 14 px high and 40 px wide gives a 14x14
                ' icon at content.Y.
                Dim s As Integer = Math.Min(Math.Min(content.Height, content.Width), 16)
                e.Graphics.DrawImage(Image, New Rectangle(content.X, content.Y + (content.Height - s) \ 2, s, s))
                ' The text area starts after the icon plus a 2 px gap and loses that much width.
                If showText Then content = New Rectangle(content.X + s + 2, content.Y, content.Width - s - 2, content.Height)
            End If
            If showText Then
                ' A disabled button draws its text in GrayText instead of ForeColor.
                TextRenderer.DrawText(e.Graphics, Text, Font, content, If(Enabled, ForeColor, SystemColors.GrayText),
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPadding)
            End If
        End Sub
    End Class
End Namespace
