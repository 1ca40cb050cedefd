' Draws a small flat caption button with its own gradient background and one of three line glyphs
' chosen by DisplaySymbol: a bottom bar, a cross, or an open box with a diagonal arrow. The mouse
' overrides swap the painted gradient pair and the pen color in place. Entering saves the resting
' pair in clr1/clr2 and loads the hover pair, and a single-click press loads the click pair.
' Releasing or leaving then restores the saved pair. The enter step must run before a press, or
' the restore has nothing correct to bring back. The color, alpha, angle and symbol setters
' invalidate the control, but TopLevel does not, so its change shows only at the next repaint.
Imports System.Drawing.Design

Namespace FormBorderButton

    Public Class FormBorderButton : Inherits Button


        ''' <summary>
        ''' Selects which glyph OnPaint draws; Minimize is the first member, so it is the default
        ''' for a new button.
        ''' </summary>
        Enum DisplaySymbolType As Integer
            Minimize
            Close
            Unpin
        End Enum

        Private m_DisplaySymbol As DisplaySymbolType
        Public Property DisplaySymbol() As DisplaySymbolType
            Get
                Return m_DisplaySymbol
            End Get
            Set(ByVal value As DisplaySymbolType)
                m_DisplaySymbol = value
                Invalidate()
            End Set
        End Property


        ''' <summary>
        ''' Resting gradient colors saved on mouse enter and copied back into color1/color2 on leave
        ''' and on release.
        ''' </summary>
        Private clr1 As Color
        Private clr2 As Color
        ''' <summary>
        ''' color1 and color2 are the colors actually painted; the mouse handlers overwrite them, so
        ''' they hold the resting pair only while the pointer is outside.
        ''' </summary>
        Private color1 As Color = Color.FromArgb(80, 80, 80)
        Private color2 As Color = Color.FromArgb(100, 100, 100)
        Private m_hovercolor1 As Color = Color.FromArgb(180, 180, 180)
        Private m_hovercolor2 As Color = Color.FromArgb(100, 100, 100)
        Private color1Transparent As Integer = 250
        Private color2Transparent As Integer = 250
        Private clickcolor1 As Color = Color.Yellow
        Private clickcolor2 As Color = Color.FromArgb(250, 128, 0)
        ''' <summary>
        ''' Gradient direction in degrees, measured clockwise from the x-axis by
        ''' LinearGradientBrush; 90 runs from color1 at the top to color2 at the bottom.
        ''' </summary>
        Private angle As Integer = 90
        ''' <summary>
        ''' foreColorActive is the pen OnPaint uses; it starts as black and becomes ForeColor after
        ''' the first leave or release.
        ''' </summary>
        Private ForeColorHover As Color = Color.Black
        Private foreColorActive As Color = Color.Black
        ''' <summary>
        ''' Affects only the Unpin glyph: False puts the arrowhead at the outer corner, True puts it
        ''' at the box center.
        ''' </summary>
        Private prv_TopLevel As Boolean = False

        Public WriteOnly Property TopLevel() As Boolean
            Set(ByVal value As Boolean)
                prv_TopLevel = value
            End Set
        End Property

        ''' <summary>
        ''' While the pointer is over the button, this returns the hover or click color now held in
        ''' color1, not the resting one.
        ''' </summary>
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

        Public Property ForeColorHovered() As Color
            Get
                Return ForeColorHover
            End Get
            Set(ByVal value As Color)
                ForeColorHover = value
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
        ''' Values above 255 are stored as 255 (300 becomes 255); the result replaces the alpha of
        ''' the first gradient color.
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
        ''' Base Button paints the Text and Font, but the full gradient fill in OnPaint covers them.
        ''' </summary>
        Public Sub New()
            Me.Size = New Size(31, 24)
            Me.ForeColor = Color.White
            Me.FlatStyle = Windows.Forms.FlatStyle.Flat
            Me.Font = New System.Drawing.Font("Microsoft YaHei UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Text = "_"
            Me.Text = Me.Text
        End Sub

        ''' <summary>
        ''' clr1/clr2 must be captured here, before any press, so that release and leave restore the
        ''' resting colors.
        ''' </summary>
        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            MyBase.OnMouseEnter(e)
            clr1 = color1
            clr2 = color2
            color1 = Me.m_hovercolor1
            color2 = Me.m_hovercolor2
            foreColorActive = ForeColorHover
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            color1 = clr1
            color2 = clr2
            foreColorActive = Me.ForeColor
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As Windows.Forms.MouseEventArgs)
            ' Only a single click loads the click colors and raises MouseDown; the second press of
            ' a double-click changes nothing.
            If e.Clicks = 1 Then
                MyBase.OnMouseDown(e)
                color1 = Me.clickcolor1
                color2 = Me.clickcolor2
                foreColorActive = ForeColorHover
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As Windows.Forms.MouseEventArgs)
            If e.Clicks = 1 Then
                MyBase.OnMouseUp(e)
                ' Restores the resting colors, not the hover ones, so after a release the button
                ' stays in its resting look until the pointer re-enters.
                color1 = clr1
                color2 = clr2
                foreColorActive = Me.ForeColor
            End If
        End Sub

        Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
            MyBase.OnPaint(pe)
            Dim _c2 As Color = Color.FromArgb(color1Transparent, color1)
            Dim _c3 As Color = Color.FromArgb(color2Transparent, color2)
            Using _bsh As Brush = New Drawing2D.LinearGradientBrush(ClientRectangle, _c2, _c3, angle)
                Using _p As Pen = New Pen(foreColorActive)
                    ' Fills the whole client area, covering everything MyBase.OnPaint drew.
                    pe.Graphics.FillRectangle(_bsh, ClientRectangle)
                    ' pt1 and pt2 bound a 10x10 box around the center; at 31x24, 15.5-5=10.5
                    ' rounds to 10 and 20.5 rounds to 20 under CType's banker's rounding, giving
                    ' (10,7) and (20,17).
                    Dim pt1 As Point = New Point(CType((Width * 0.5 - 5), Integer), CType((Height * 0.5 - 5), Integer))
                    Dim pt2 As Point = New Point(CType((Width * 0.5 + 5), Integer), CType((Height * 0.5 + 5), Integer))
                    Select Case DisplaySymbol
                        Case DisplaySymbolType.Minimize
                            pe.Graphics.SmoothingMode = Drawing2D.SmoothingMode.Default
                            pe.Graphics.DrawLine(_p, pt1.X, pt2.Y, pt2.X, pt2.Y)
                        Case DisplaySymbolType.Close
                            pe.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                            ' Both diagonals of the box form the cross; each pass of the loop
                            ' strokes the same two lines.
                            For _i As Integer = 0 To 1
                                pe.Graphics.DrawLine(_p, pt1.X, pt1.Y, pt2.X, pt2.Y)
                                pe.Graphics.DrawLine(_p, pt1.X, pt2.Y, pt2.X, pt1.Y)
                            Next
                        Case DisplaySymbolType.Unpin
                            pe.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                            ' Widens the box by half of pt1 on each side, then recenters it with
                            ' the smaller span. At 31x24 _wh is (5,3), pt1 becomes (5,4) and pt2
                            ' (25,20), the span is (20,16), _min is 16, and the final corners are
                            ' (7,4) and (24,20).
                            Dim _wh As Point = New Point(pt1.X \ 2, pt1.Y \ 2)
                            pt1 -= CType(_wh, Size)
                            pt2 += CType(_wh, Size)
                            _wh = pt2 - CType(pt1, Size)
                            Dim _min As Integer = Math.Min(_wh.X, _wh.Y)
                            pt1 = New Point((Width - _min) \ 2, (Height - _min) \ 2)
                            ' Mirrors pt1 through the control size, so the box stays centered even
                            ' when Width and Height differ.
                            pt2 = CType(Size - New Size(pt1), Point)
                            ' _wh2 is half the box and _wh3 a quarter, (8,8) and (4,4) at the
                            ' default size; they size the half-length edges and the arrowhead.
                            Dim _wh2 As Point = New Point((pt2.X - pt1.X) \ 2, (pt2.Y - pt1.Y) \ 2)
                            Dim _wh3 As Point = New Point(_wh2.X \ 2, _wh2.Y \ 2)
                            ' These four lines leave the top-right of the frame open: a top edge
                            ' from (7,4) to (15,4), the left side, the bottom, and the right side
                            ' up to (24,12).
                            pe.Graphics.DrawLine(_p, pt1.X, pt1.Y, pt1.X + _wh2.X, pt1.Y)
                            pe.Graphics.DrawLine(_p, pt1.X, pt1.Y, pt1.X, pt2.Y)
                            pe.Graphics.DrawLine(_p, pt1.X, pt2.Y, pt2.X, pt2.Y)
                            pe.Graphics.DrawLine(_p, pt2.X, pt2.Y, pt2.X, pt2.Y - _wh2.Y)
                            ' Diagonal from the box center (15,12) to the corner (24,4), with the
                            ' head strokes running from (20,4) and down to (24,8) at that corner.
                            If prv_TopLevel = False Then
                                pe.Graphics.DrawLine(_p, pt1.X + _wh2.X, pt2.Y - _wh2.Y, pt2.X, pt1.Y)
                                pe.Graphics.DrawLine(_p, pt2.X - _wh3.X, pt1.Y, pt2.X, pt1.Y)
                                pe.Graphics.DrawLine(_p, pt2.X, pt1.Y, pt2.X, pt1.Y + _wh3.Y)
                            Else
                                ' Same diagonal, but the head strokes start at the center and run
                                ' to (20,12) and up to (15,8), so the arrow points inward.
                                pe.Graphics.DrawLine(_p, pt1.X + _wh2.X, pt2.Y - _wh2.Y, pt2.X, pt1.Y)
                                pe.Graphics.DrawLine(_p, pt1.X + _wh2.X, pt2.Y - _wh2.Y, pt2.X - _wh3.X, pt2.Y - _wh2.Y)
                                pe.Graphics.DrawLine(_p, pt1.X + _wh2.X, pt2.Y - _wh2.Y, pt1.X + _wh2.X, pt1.Y + _wh3.Y)
                            End If
                    End Select
                End Using
            End Using
        End Sub

    End Class
End Namespace
