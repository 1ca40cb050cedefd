Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' GridPrinter on the graphics Mono prints with: libgdiplus's PostScript page, here written to a
''' file instead of going to a printer.
''' </summary>
Public Class GridPrinterTests

    <DllImport("gdiplus")>
    Private Shared Function GdipGetPostScriptGraphicsContext(file As String, width As Integer, height As Integer, dpiX As Double, dpiY As Double, ByRef graphics As IntPtr) As Integer
    End Function

    <Fact>
    Public Sub PrintedGridHoldsItsHeadersAndCells()
        Dim grid As New DataGridView With {.AllowUserToAddRows = False}
        grid.Columns.Add("cGrund", "Grund")
        grid.Columns.Add("cKommentar", "Kommentar")
        grid.Rows.Add("Urlaub", "Winterurlaub")
        grid.Rows.Add("Arzt", "Zahnarzt")
        Dim ps = IO.Path.GetTempFileName(), hdc As IntPtr
        Assert.Equal(0, GdipGetPostScriptGraphicsContext(ps, 595, 842, 300, 300, hdc))
        Using g = Graphics.FromHdc(hdc)
            ' An A4 page as PrintDocument hands it out, in 1/100 inch.
            Dim e As New PrintPageEventArgs(g, New Rectangle(100, 100, 627, 969), New Rectangle(0, 0, 827, 1169), Nothing)
            Dim gp As New GridPrinter(grid, g, New Font("Verdana", 8))
            gp.PrintGrid(New PointF(100, 100), e.MarginBounds, e)
        End Using
        ' Each text drawn stands in the file as [(W)25(i)...]TJ, with the kerning between letters.
        Dim texts = Regex.Matches(IO.File.ReadAllText(ps), "\[(.*)\]TJ").Cast(Of Match).Select(Function(m) Regex.Replace(m.Groups(1).Value, "\)-?[\d.]*\(|^\(|\)$", ""))
        IO.File.Delete(ps)
        Assert.Equal({"Grund", "Kommentar", "Urlaub", "Winterurlaub", "Arzt", "Zahnarzt"}, texts)
    End Sub

    ' A grid scaled to half size below the top of the area (as the details under the account grid
    ' in frmAbwesenheit) still ends at the page's bottom margin.
    <Fact>
    Public Sub ScaledAreaBelowTheTopEndsAtTheBottomMargin()
        Dim grid As New DataGridView
        grid.Columns.Add("cGrund", "Grund")
        Using bmp As New Bitmap(827, 1169), g = Graphics.FromImage(bmp)
            Dim e As New PrintPageEventArgs(g, New Rectangle(100, 100, 627, 969), New Rectangle(0, 0, 827, 1169), Nothing)
            Dim area As RectangleF = e.MarginBounds, pos As New PointF(100, 300)
            Dim gp As New GridPrinter(grid, g, New Font("Verdana", 8))
            gp.AutoScaleToPage(area, pos, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None, 1254, 100)
            Assert.Equal(1069 / 0.5F, area.Bottom)
        End Using
    End Sub

End Class
