' Shows the current company's delays in a grid for a chosen date range and prints that grid. The
' form loads the data on Shown, on Refresh, when either date changes and on the quick-range
' buttons, and every path goes through ReloadForm. The bDoNotReload flag makes ReloadForm skip
' while code sets both range ends, so a reload runs afterwards rather than on each change event.
' Printing runs through an async print dialog whose events reset the page state, build a
' GridPrinter on the first page and reuse it for later pages.
Imports Chronos.Query.Auswertungen

Public Class frmDelayList

    Private Sub frmDelayList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.BackColor = Base.ColorTable.Background.Form_Light
        tsHead.BackColor = Base.ColorTable.Background.Form_Light
        tsTools.Renderer = New Base.ToolstripW10Renderer
        CompanyIDLabel = tslblFirmaID

        ' Suppresses the date-change handlers while defaults are assigned; the first load happens
        ' in Shown instead.
        bDoNotReload = True
        ' Subtracting 6 days from today gives seven days inclusive; for example, today the 10th
        ' gives the 4th to the 10th.
        tsdpsDate.Selector.Start = Now.Date.AddDays(-6)
        tsdpsDate.Selector.End = Now.Date
        bDoNotReload = False
    End Sub

    Private Sub frmDelayList_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Paints the form before the blocking query runs, so it is visible during the wait.
        Me.Refresh()
        ReloadForm()
    End Sub

    Dim bDoNotReload As Boolean = False
    Private Sub ReloadForm()
        If bDoNotReload Then Exit Sub
        Using New Base.WaitCursor
            ' The controls stay disabled during the query so no nested reload can start, and
            ' Finally re-enables them even if GetDelayList throws.
            tscmdRefresh.Enabled = False
            tscmdPrint.Enabled = False
            tsdpsDate.Enabled = False
            Try
                With dgData
                    .DataSource = GetDelayList(Me.CompanyId, tsdpsDate.Selector.Start, tsdpsDate.Selector.End)
                    .AutoResizeColumns()
                End With
            Finally
                tscmdPrint.Enabled = True
                tscmdRefresh.Enabled = True
                tsdpsDate.Enabled = True
            End Try
        End Using
    End Sub

    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' Stays disabled until PrintDialogClosed fires, so only one dialog can be open.
        tscmdPrint.Enabled = False
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

#Region "Druck"
    Dim WithEvents PrinterAsync As New PrintDialogAsync(Me)
    Dim gpReport As GridPrinter
    Dim PrintFont As New Font("Verdana", 8)
    Dim pCellPadding As New SizeF(8, 4)
    Dim PageNumber As Integer
    Dim IsPrintCalced As Boolean = False
    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub
    Private Sub PrinterAsync_BeginPrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        ' Reset for each print job, so the first page builds a new GridPrinter from this job's
        ' Graphics and the grid's current data.
        IsPrintCalced = False
        PageNumber = 0
    End Sub
    Private Sub PrinterAsync_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        If Not IsPrintCalced Then
            IsPrintCalced = True
            gpReport = New GridPrinter(Me.dgData, e.Graphics, PrintFont)
            gpReport.HeaderTextCenter = String.Format("Verspätungen{0}{1} - {2}", Environment.NewLine,
                tsdpsDate.Selector.Start.ToShortDateString, tsdpsDate.Selector.End.ToShortDateString)
            gpReport.HeaderTextRight = "BetriebsNr: " & CompanyId
        End If

        Dim pPageArea As RectangleF
        Dim pStartPoint As PointF
        ' Starts at 1 on the first page of each job and is passed to the header and footer.
        PageNumber += 1
        pPageArea = e.MarginBounds
        pStartPoint = New PointF(pPageArea.Left, pPageArea.Top)

        gpReport.PrintHeaderAndFooter(pPageArea, pStartPoint, e, PageNumber)
        gpReport.AutoScaleToPage(pPageArea, pStartPoint, e, Chronos.GridPrinter.AutoScale.ShrinkOrStrech, Chronos.GridPrinter.AutoScale.None)

        If Not gpReport.PrintFinished Then
            gpReport.PrintGrid(pStartPoint, pPageArea, e)
            If e.HasMorePages Then Exit Sub
        End If
    End Sub
#End Region

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Sub tsdpsDate_StartDateChanged(sender As Object, e As EventArgs) Handles tsdpsDate.StartDateChanged
        ReloadForm()
    End Sub

    Private Sub tsdpsDate_EndDateChanged(sender As Object, e As EventArgs) Handles tsdpsDate.EndDateChanged
        ReloadForm()
    End Sub

    Private Sub tscmdLastWeek_Click(sender As Object, e As EventArgs) Handles tscmdLastWeek.Click
        ' Same guard as in Load: both ends change without reloading, then one explicit reload
        ' follows.
        bDoNotReload = True
        tsdpsDate.Selector.Start = Now.Date.AddDays(-6)
        tsdpsDate.Selector.End = Now.Date
        bDoNotReload = False
        ReloadForm()
    End Sub

    Private Sub tscmdLastMonth_Click(sender As Object, e As EventArgs) Handles tscmdLastMonth.Click
        bDoNotReload = True
        ' Subtracting 30 days from today gives 31 days inclusive.
        tsdpsDate.Selector.Start = Now.Date.AddDays(-30)
        tsdpsDate.Selector.End = Now.Date
        bDoNotReload = False
        ReloadForm()
    End Sub

End Class
