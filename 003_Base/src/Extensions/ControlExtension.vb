Imports System.IO
Imports System.Runtime.CompilerServices

Namespace Extensions
    Public Module ControlExtension
        <Extension>
        Public Sub DisableChildren(ts As ToolStrip)
            ' Only the strip's top-level items are switched; items inside a drop-down keep their
            ' own Enabled value.
            For Each item As ToolStripItem In ts.Items
                item.Enabled = False
            Next
        End Sub
        <Extension>
        Public Sub EnableChildren(ts As ToolStrip)
            For Each item As ToolStripItem In ts.Items
                item.Enabled = True
            Next
        End Sub

        ''' <summary>Visible columns and rows as ';'-separated text (Excel with German settings), header first.</summary>
        <Extension>
        Public Sub ExportToCSV(dg As DataGridView, path As String)
            ' Columns follow DisplayIndex, so the file has the order the user sees, not the order
            ' of the Columns collection.
            Dim cols = dg.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            Dim quote As Func(Of Object, String) = Function(v)
                                                        Dim s As String = If(v, "").ToString()
                                                        ' A value holding ';', a quote or a line break is
                                                        ' wrapped in quotes with inner quotes doubled: a"b;c
                                                        ' becomes "a""b;c". Nothing becomes an empty field.
                                                        Return If(s.IndexOfAny({";"c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0, """" & s.Replace("""", """""") & """", s)
                                                    End Function
            ' An existing file is overwritten. Encoding.UTF8 writes a byte-order mark first.
            Using w As New StreamWriter(path, False, Text.Encoding.UTF8)
                w.WriteLine(String.Join(";", cols.Select(Function(c) quote(c.HeaderText))))
                For Each row As DataGridViewRow In dg.Rows
                    ' The new-row placeholder and hidden rows are not exported.
                    If row.IsNewRow OrElse Not row.Visible Then Continue For
                    ' FormattedValue writes the cell text as displayed, not the raw value.
                    w.WriteLine(String.Join(";", cols.Select(Function(c) quote(row.Cells(c.Index).FormattedValue))))
                Next
            End Using
        End Sub

        ''' <summary>Raises the opacity from 0 to 1 over the given seconds.</summary>
        <Extension>
        Public Sub FadeIn(f As Form, seconds As Double)
            Fade(f, 0, 1, seconds)
        End Sub
        ''' <summary>Lowers the opacity from the current value to 0 over the given seconds.</summary>
        <Extension>
        Public Sub FadeOut(f As Form, seconds As Double)
            Fade(f, f.Opacity, 0, seconds)
        End Sub
        Private Sub Fade(f As Form, from As Double, [to] As Double, seconds As Double)
            Const STEPS As Integer = 10
            ' 11 steps (i = 0 to 10), each followed by a sleep of seconds*100 ms. A 1-second fade
            ' therefore holds the calling thread about 1.1 s.
            For i As Integer = 0 To STEPS
                ' Linear step: fading from 0.8 to 0, i = 5 gives 0.4.
                f.Opacity = from + ([to] - from) * i / STEPS
                ' Refresh paints immediately, since the loop keeps the thread from handling paint
                ' messages.
                f.Refresh()
                Threading.Thread.Sleep(CInt(seconds * 1000 / STEPS))
            Next
        End Sub

        ''' <summary>Gives the box a context menu with Ausschneiden, Kopieren, Einfügen and Alles markieren.</summary>
        Public Sub AddCopyPasteContextMenu(box As TextBoxBase)
            ' Not an extension method, so it is called as AddCopyPasteContextMenu(box). Any menu
            ' the box already has is replaced.
            Dim menu As New ContextMenuStrip
            menu.Items.Add("Ausschneiden", Nothing, Sub() box.Cut())
            menu.Items.Add("Kopieren", Nothing, Sub() box.Copy())
            menu.Items.Add("Einfügen", Nothing, Sub() box.Paste())
            menu.Items.Add(New ToolStripSeparator)
            menu.Items.Add("Alles markieren", Nothing, Sub() box.SelectAll())
            box.ContextMenuStrip = menu
        End Sub
    End Module
End Namespace
