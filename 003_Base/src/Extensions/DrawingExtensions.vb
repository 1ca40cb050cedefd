Imports System.Drawing.Drawing2D
Imports System.Runtime.CompilerServices

Namespace Extensions
    Public Module DrawingExtensions
        <Extension>
        Public Function ToRectangle(r As RectangleF) As Rectangle
            Return Rectangle.Round(r)
        End Function
        <Extension>
        Public Function ToSize(p As Point) As Size
            Return New Size(p.X, p.Y)
        End Function
        <Extension>
        Public Function ToPoint(s As Size) As Point
            Return New Point(s.Width, s.Height)
        End Function

#Region "Color"
        ''' <summary>The colour half way between a and b (every channel averaged).</summary>
        <Extension>
        Public Function Combine(a As Color, b As Color) As Color
            Return Color.FromArgb((CInt(a.A) + b.A) \ 2, (CInt(a.R) + b.R) \ 2, (CInt(a.G) + b.G) \ 2, (CInt(a.B) + b.B) \ 2)
        End Function
        ''' <summary>b mixed in twice: a quarter of a, three quarters of b.</summary>
        <Extension>
        Public Function CombineTwice(a As Color, b As Color) As Color
            Return a.Combine(b).Combine(b)
        End Function
        ''' <summary>Sets c to black on a light background and to white on a dark one.</summary>
        <Extension>
        Public Sub Invert_BW(ByRef c As Color, background As Color)
            c = If(0.299 * background.R + 0.587 * background.G + 0.114 * background.B > 127.5, Color.Black, Color.White)
        End Sub
        <Extension>
        Public Function Light(c As Color) As Color
            Return ControlPaint.Light(c)
        End Function
        <Extension>
        Public Function Lighter(c As Color) As Color
            Return ControlPaint.LightLight(c)
        End Function
#End Region

#Region "Image"
        ''' <summary>A new picture of size.X × size.Y with a vertical gradient from top to bottom; the old picture is not used.</summary>
        <Extension>
        Public Function BackgroundGradient(img As Image, size As Point, top As Color, bottom As Color) As Image
            Dim bmp As New Bitmap(Math.Max(1, size.X), Math.Max(1, size.Y))
            Using g = Graphics.FromImage(bmp), b As New LinearGradientBrush(New Rectangle(0, 0, bmp.Width, bmp.Height), top, bottom, LinearGradientMode.Vertical)
                g.FillRectangle(b, 0, 0, bmp.Width, bmp.Height)
            End Using
            Return bmp
        End Function
        <Extension>
        Public Function ToIcon(img As Image) As Icon
            Using bmp As New Bitmap(img, 32, 32)
                Return Icon.FromHandle(bmp.GetHicon())
            End Using
        End Function
        ''' <summary>Paints the whole picture in one colour.</summary>
        <Extension>
        Public Sub FillSolid(img As Image, c As Color)
            If img Is Nothing Then Return
            Using g = Graphics.FromImage(img)
                g.Clear(c)
            End Using
        End Sub
        ''' <summary>A copy drawn into size; with keepAspect the picture keeps its proportions inside it.</summary>
        <Extension>
        Public Function ResizeImage(img As Image, size As Size, keepAspect As Boolean) As Image
            Dim w As Integer = size.Width, h As Integer = size.Height
            If keepAspect Then
                Dim f As Double = Math.Min(size.Width / img.Width, size.Height / img.Height)
                w = CInt(img.Width * f) : h = CInt(img.Height * f)
            End If
            Dim bmp As New Bitmap(Math.Max(1, w), Math.Max(1, h))
            Using g = Graphics.FromImage(bmp)
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                g.DrawImage(img, 0, 0, bmp.Width, bmp.Height)
            End Using
            Return bmp
        End Function
        <Extension>
        Public Function ToStringFormat(alignment As DataGridViewContentAlignment) As StringFormat
            Dim sf As New StringFormat
            Dim name As String = alignment.ToString()
            sf.Alignment = If(name.EndsWith("Right"), StringAlignment.Far, If(name.EndsWith("Center"), StringAlignment.Center, StringAlignment.Near))
            sf.LineAlignment = If(name.StartsWith("Bottom"), StringAlignment.Far, If(name.StartsWith("Middle"), StringAlignment.Center, StringAlignment.Near))
            Return sf
        End Function
#End Region
    End Module
End Namespace
