' Stand-in for the outside Rtf print helper library (no registry serves it): RichTextBoxDocument, written from its
' caller frmMail (print preview of a message) with only the members it uses. The original formats through the
' Windows-only EM_FORMATRANGE message; this one lays out the box's text in its font itself, line-wrapped over as
' many pages as it needs, under a header and above a footer. In those, a tab moves to the centre, a second tab
' to the right edge, and [page]/[pages] become the page number and the page count.
Imports System.Drawing.Printing

Public Class RichTextBoxDocument
    Inherits PrintDocument

    Private ReadOnly box As RichTextBox
    Private pageStarts As List(Of Integer)
    Private page As Integer

    Public Property Header As String = ""
    Public Property Footer As String = ""

    Public Sub New(rtb As RichTextBox)
        box = rtb
    End Sub

    Protected Overrides Sub OnBeginPrint(e As PrintEventArgs)
        MyBase.OnBeginPrint(e)
        pageStarts = Nothing
        page = 0
    End Sub

    Protected Overrides Sub OnPrintPage(e As PrintPageEventArgs)
        MyBase.OnPrintPage(e)
        Dim g As Graphics = e.Graphics
        Dim text As String = box.Text.Replace(vbCr, "")
        Using fmt As New StringFormat(StringFormatFlags.LineLimit), smallFont As New Font(box.Font.FontFamily, 8.0F)
            fmt.SetTabStops(0, {50.0F})
            Dim headerH As Integer = BlockHeight(g, Header, smallFont), footerH As Integer = BlockHeight(g, Footer, smallFont)
            Dim m As Rectangle = e.MarginBounds
            Dim body As New Rectangle(m.X, m.Y + headerH, m.Width, m.Height - headerH - footerH)

            ' The page breaks are found on the first page, so that [pages] is known from the start.
            If pageStarts Is Nothing Then
                pageStarts = New List(Of Integer) From {0}
                Dim pos As Integer = 0
                Do
                    Dim fitted, lines As Integer
                    g.MeasureString(text.Substring(pos), box.Font, body.Size, fmt, fitted, lines)
                    pos += Math.Max(1, fitted)
                    If pos >= text.Length Then Exit Do
                    pageStarts.Add(pos)
                Loop
            End If

            Dim first As Integer = pageStarts(page)
            Dim last As Integer = If(page + 1 < pageStarts.Count, pageStarts(page + 1), text.Length)
            g.DrawString(text.Substring(first, last - first), box.Font, Brushes.Black, body, fmt)
            DrawBlock(g, Header, smallFont, New Rectangle(m.X, m.Y, m.Width, headerH), True)
            DrawBlock(g, Footer, smallFont, New Rectangle(m.X, body.Bottom, m.Width, footerH), False)
        End Using
        page += 1
        e.HasMorePages = page < pageStarts.Count
    End Sub

    Private Shared Function BlockHeight(g As Graphics, block As String, f As Font) As Integer
        If String.IsNullOrEmpty(block) Then Return 0
        Return CInt(Math.Ceiling(f.GetHeight(g))) * Lines(block).Length + 10
    End Function

    Private Shared Function Lines(block As String) As String()
        Return block.Replace(vbCr, "").Split(CChar(vbLf))
    End Function

    ''' <summary>Draws header or footer lines (left, centre and right part split at tabs) and the rule towards the text.</summary>
    Private Sub DrawBlock(g As Graphics, block As String, f As Font, r As Rectangle, isHeader As Boolean)
        If String.IsNullOrEmpty(block) Then Return
        Dim lineH As Integer = CInt(Math.Ceiling(f.GetHeight(g)))
        Dim y As Integer = If(isHeader, r.Y, r.Y + 10)
        For Each line As String In Lines(block)
            Dim parts As String() = line.Replace("[pages]", pageStarts.Count.ToString).Replace("[page]", (page + 1).ToString).Split(CChar(vbTab))
            For i As Integer = 0 To Math.Min(parts.Length, 3) - 1
                Using sf As New StringFormat With {.Alignment = CType(i, StringAlignment)}
                    g.DrawString(parts(i), f, Brushes.Black, New RectangleF(r.X, y, r.Width, lineH), sf)
                End Using
            Next
            y += lineH
        Next
        Dim ruleY As Integer = If(isHeader, r.Bottom - 5, r.Y + 5)
        g.DrawLine(Pens.Gray, r.X, ruleY, r.Right, ruleY)
    End Sub
End Class
