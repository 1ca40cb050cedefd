' Draws a flat caption button whose glyph is a one-pixel outlined square, or two overlapping
' squares when IsMaximized is set. Hover and press swap the painted gradient pair the same way as
' the other caption button. Enter saves the resting pair in clr1/clr2 and loads the hover pair, a
' single-click press loads the click pair, and release or leave restores the saved pair. Each
' outline is made by filling a square with ForeColor and then refilling its inside with the
' background's own gradient brush, so the inside matches the background exactly.
Namespace FormBorderMaximizeButton

    Public Class FormBorderMaximizeButton : Inherits Button


        Private clr1 As Color
        Private clr2 As Color
        Private color1 As Color = Color.FromArgb(80, 80, 80)
        Private color2 As Color = Color.FromArgb(100, 100, 100)
        Private m_hovercolor1 As Color = Color.FromArgb(180, 180, 180)
        Private m_hovercolor2 As Color = Color.FromArgb(100, 100, 100)
        Private color1Transparent As Integer = 250
        Private color2Transparent As Integer = 250
        Private clickcolor1 As Color = Color.Yellow
        Private clickcolor2 As Color = Color.FromArgb(250, 128, 0)
        Private angle As Integer = 90

        ''' <summary>
        ''' Chooses between the single-square and two-square glyph.
        ''' </summary>
        Private prv_IsMaximized As Boolean = False

        Public Property IsMaximized As Boolean
            Get
                Return prv_IsMaximized
            End Get
            Set(value As Boolean)
                prv_IsMaximized = value
                Invalidate()
            End Set
        End Property

        Public Property StartColor() As Color
            Get
                Return color1
            End Get
            Set(ByVal value As Color)
                color1 = value
                Invalidate()
            End Set
        End Property

        Public Property EndColor() As Color
            Get
                Return color2
            End Get
            Set(ByVal value As Color)
                color2 = value
                Invalidate()
            End Set
        End Property


        Public Property MouseHoverColor1() As Color
            Get
                Return m_hovercolor1
            End Get
            Set(ByVal value As Color)
                m_hovercolor1 = value
                Invalidate()
            End Set
        End Property

        Public Property MouseHoverColor2() As Color
            Get
                Return m_hovercolor2
            End Get
            Set(ByVal value As Color)
                m_hovercolor2 = value
                Invalidate()
            End Set
        End Property

        Public Property MouseClickColor1() As Color
            Get
                Return clickcolor1
            End Get
            Set(ByVal value As Color)
                clickcolor1 = value
                Invalidate()
            End Set
        End Property

        Public Property MouseClickColor2() As Color
            Get
                Return clickcolor2
            End Get
            Set(ByVal value As Color)
                clickcolor2 = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Values above 255 are stored as 255 and then used as the alpha of the first gradient
        ''' color.
        ''' </summary>
        Public Property Transparent1() As Integer
            Get
                Return color1Transparent
            End Get
            Set(ByVal value As Integer)
                color1Transparent = value
                If color1Transparent > 255 Then
                    color1Transparent = 255
                    Invalidate()
                Else
                    Invalidate()
                End If
            End Set
        End Property

        Public Property Transparent2() As Integer
            Get
                Return color2Transparent
            End Get
            Set(ByVal value As Integer)
                color2Transparent = value
                If color2Transparent > 255 Then
                    color2Transparent = 255
                    Invalidate()
                Else
                    Invalidate()
                End If
            End Set
        End Property

        Public Property GradientAngle() As Integer
            Get
                Return angle
            End Get
            Set(ByVal value As Integer)
                angle = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' No Text is set; the glyph comes entirely from OnPaint.
        ''' </summary>
        Public Sub New()
            Me.Size = New Size(31, 24)
            Me.ForeColor = Color.White
            Me.FlatStyle = Windows.Forms.FlatStyle.Flat
        End Sub

        ''' <summary>
        ''' Must run before a press so that clr1/clr2 hold the resting colors that release and leave
        ''' restore.
        ''' </summary>
        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            MyBase.OnMouseEnter(e)
            clr1 = color1
            clr2 = color2
            color1 = Me.m_hovercolor1
            color2 = Me.m_hovercolor2
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            color1 = clr1
            color2 = clr2
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As Windows.Forms.MouseEventArgs)
            ' The second press of a double-click (Clicks = 2) neither changes colors nor raises
            ' MouseDown.
            If e.Clicks = 1 Then
                MyBase.OnMouseDown(e)
                color1 = Me.clickcolor1
                color2 = Me.clickcolor2
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As Windows.Forms.MouseEventArgs)
            If e.Clicks = 1 Then
                MyBase.OnMouseUp(e)
                color1 = clr1
                color2 = clr2
            End If
        End Sub

        Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
            MyBase.OnPaint(pe)
            ' The Transparent values replace each color's own alpha.
            Dim _c2 As Color = Color.FromArgb(color1Transparent, color1)
            Dim _c3 As Color = Color.FromArgb(color2Transparent, color2)
            ' One gradient brush, spanning ClientRectangle, serves both the background and the
            ' square interiors, so interiors blend seamlessly with the background.
            Using _bsh As Brush = New Drawing2D.LinearGradientBrush(ClientRectangle, _c2, _c3, angle), _
                _bshfr As New SolidBrush(ForeColor)
                ' At 31x24 pt1 is (10,7) and the square is 11x11, so its right and bottom pixels
                ' lie at x=20 and y=17.
                Dim pt1 As Point = New Point((Width \ 2 - 5), (Height \ 2 - 5))
                Dim pt2 As Point = New Point((Width \ 2 + 6), (Height \ 3 + 6))
                Dim _wh As New Point(11, 11)
                pe.Graphics.FillRectangle(_bsh, ClientRectangle)

                ' Maximized: the back square moves to (11,6), and both squares shrink to 10x10.
                If IsMaximized = True Then
                    pt1 += New Size(1, -1)
                    _wh += New Size(-1, -1)
                End If

                ' Solid ForeColor square; the following inset gradient fill leaves only its outer
                ' pixel ring visible.
                pe.Graphics.FillRectangle(_bshfr, New Rectangle(pt1, CType(_wh, Size)))

                ' gradient über den äußeren Ring ziehen
                pe.Graphics.FillRectangle(_bsh, New Rectangle(pt1 + New Size(1, 1), CType(_wh, Size) + New Size(-2, -2)))

                ' alles noch einmal verkehrt herum zeichnen, falls es sich um ein maximiertes Fenster handelt
                If IsMaximized = True Then
                    ' At the default size the front square lands at (9,8); painted last, its
                    ' gradient interior hides the part of the back outline it overlaps.
                    pt1 += New Size(-2, 2)                  ' shift SW
                    pe.Graphics.FillRectangle(_bshfr, New Rectangle(pt1, CType(_wh, Size)))  ' fill frame
                    pe.Graphics.FillRectangle(_bsh, New Rectangle(pt1 + New Size(1, 1), CType(_wh, Size) + New Size(-2, -2)))    ' draw border
                End If

            End Using
        End Sub
    End Class
End Namespace
