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

End Class
