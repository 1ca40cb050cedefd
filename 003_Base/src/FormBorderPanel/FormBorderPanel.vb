' Paints solid border strips along chosen sides of a panel, on top of the normal panel painting.
' BorderVisible picks the sides as AnchorStyles flags, and BorderColor and BorderWidth set the
' strip look. Each setter repaints, and with the default None nothing is drawn.
Namespace FormBorderPanel

    Public Class FormBorderPanel : Inherits Panel

        Private m_bordercolor As Color = Color.Navy
        ''' <summary>
        ''' Strip thickness in pixels; zero or less turns every strip off in OnPaint.
        ''' </summary>
        Private bdrwidth As Integer = 1

        Private m_BorderVisible As AnchorStyles = AnchorStyles.None

        Public Property BorderVisible() As AnchorStyles
            Get
                Return m_BorderVisible
            End Get
            Set(ByVal value As AnchorStyles)
                m_BorderVisible = value
                Invalidate()
            End Set
        End Property

        Public Property BorderColor() As Color
            Get
                Return m_bordercolor
            End Get
            Set(ByVal value As Color)
                m_bordercolor = value
                Invalidate()
            End Set
        End Property

        Public Property BorderWidth() As Integer
            Get
                Return bdrwidth
            End Get
            Set(ByVal value As Integer)
                bdrwidth = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' Nothing is painted while the client area is empty in either direction.
            If Me.ClientRectangle.Width > 0 Then
                If Me.ClientRectangle.Height > 0 Then
                    If bdrwidth > 0 Then
                        Using _bsh As New SolidBrush(BorderColor)

                            'Upper Line
                            If Global.Base.Extensions.EnumExtensions.HasFlag(BorderVisible, AnchorStyles.Top) Then
                                ' Each strip is bdrwidth thick along its full edge. With Width
                                ' 200, Height 100 and width 3, the top strip is (0,0,200,3), the
                                ' right strip starts at x=197, and the bottom strip starts at
                                ' y=97.
                                e.Graphics.FillRectangle(_bsh, 0, 0, Me.Width, 0 + bdrwidth)
                            End If

                            'Left Line
                            If Global.Base.Extensions.EnumExtensions.HasFlag(BorderVisible, AnchorStyles.Left) Then
                                e.Graphics.FillRectangle(_bsh, 0, 0, bdrwidth, Me.Height)
                            End If

                            'Right Line
                            If Global.Base.Extensions.EnumExtensions.HasFlag(BorderVisible, AnchorStyles.Right) Then
                                e.Graphics.FillRectangle(_bsh, Me.Width - bdrwidth, 0, Me.Width, Me.Height)
                            End If

                            'Lower Line
                            If Global.Base.Extensions.EnumExtensions.HasFlag(BorderVisible, AnchorStyles.Bottom) Then
                                e.Graphics.FillRectangle(_bsh, 0, Me.Height - bdrwidth, Me.Width, Me.Height)
                            End If

                        End Using
                    End If
                End If
            End If
        End Sub
    End Class
End Namespace
