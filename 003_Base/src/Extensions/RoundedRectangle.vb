Imports System.Drawing.Drawing2D
Imports System.Runtime.CompilerServices

Namespace Extensions
    Public Module RoundedRectangle
        <Extension>
        Public Sub FillRoundedRectangle(g As Graphics, brush As Brush, x As Integer, y As Integer, width As Integer, height As Integer, radius As Integer)
            Using path = RoundedPath(x, y, width, height, radius)
                g.FillPath(brush, path)
            End Using
        End Sub
        <Extension>
        Public Sub DrawRoundedRectangle(g As Graphics, pen As Pen, x As Integer, y As Integer, width As Integer, height As Integer, radius As Integer)
            Using path = RoundedPath(x, y, width, height, radius)
                g.DrawPath(pen, path)
            End Using
        End Sub
        ''' <summary>Rectangle whose corners are quarter circles of the radius (capped at half the shorter side).</summary>
        Private Function RoundedPath(x As Integer, y As Integer, width As Integer, height As Integer, radius As Integer) As GraphicsPath
            ' d is the diameter of the corner circles: twice the radius, capped at the shorter
            ' side and at least 1. For example, 100×30 with radius 20 gives Min(40, 30) = 30, so
            ' the short ends become half circles.
            Dim d As Integer = Math.Max(1, Math.Min(2 * radius, Math.Min(width, height)))
            Dim path As New GraphicsPath
            ' Arcs go clockwise from the top-left corner, each sweeping 90° from 180, 270, 0 and
            ' 90. The path joins each arc to the one before with a straight edge, and CloseFigure
            ' adds the left edge.
            path.AddArc(x, y, d, d, 180, 90)
            path.AddArc(x + width - d, y, d, d, 270, 90)
            path.AddArc(x + width - d, y + height - d, d, d, 0, 90)
            path.AddArc(x, y + height - d, d, d, 90, 90)
            path.CloseFigure()
            ' The callers dispose the returned path.
            Return path
        End Function
    End Module
End Namespace
