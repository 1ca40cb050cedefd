' A form that loads a report for a chosen date range on a background task, shows its items in a
' grid and prints it. The IsBusy flag locks the toolbar and navigation controls and also makes
' ReloadForm and the date-period handler return early. Because of this, every path that changes
' the period sets IsBusy first, clears it, and then awaits ReloadForm once. Printing builds one
' GridPrinter per print job on its first page. It then draws the header, the amount line and grid
' pages, and draws the hint text only on the page where the grid ends.
Imports Base
Imports Base.Extensions
Imports System.Drawing.Printing

Public Class frmMantelwaesche
#Region "Properties"
    Private prv_IsBusy As Boolean
    Private Report As MantelwaescheReport

    ''' <summary>
    ''' Besides storing the flag, the setter enables or disables the interactive controls and
    ''' attaches or removes the busy animation. It is used both as a UI lock and as a reentry guard.
    ''' </summary>
    Public Property IsBusy As Boolean
        Set(value As Boolean)
            prv_IsBusy = value
            ATFormReloading = value
            tscmdRefresh.Enabled = Not value
            tscmdPrint.Enabled = Not value
            tsdpDate.Enabled = Not value
            cmdKWBack.Enabled = Not value
            cmdKWForward.Enabled = Not value
            If value Then
                AnimationControls.AttachTo(Me)
                AnimationControls.SetText(Me, "Erstelle Auswertung...")
            Else
                AnimationControls.RemoveFrom(Me)
            End If
        End Set
        Get
            Return prv_IsBusy
        End Get
    End Property
#End Region

#Region "Load"
    Private Sub frmMantelwaesche_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = ColorTable.Background.Form_Light

        tsHead.BackColor = ColorTable.Background.Form_Light
        dgDaten.AutoGenerateColumns = False

        CompanyIDLabel = tslblFirmaID

        ' IsBusy stays set while the selector is moved to the current quarter, so a
        ' DatePeriodChanged raised by those assignments returns early. The Shown handler clears
        ' the flag and does the first load.
        IsBusy = True
        SelectCurrentQuarter()
    End Sub
#End Region

    Private Sub SelectCurrentQuarter()
        tsdpDate.Selector.Start = Now.ToStartOfQuarter.ToStartOfWeek()
        ' End becomes the day before the start of the week that contains the quarter's last day.
        ' That week is therefore left out of the range.
        tsdpDate.Selector.End = Now.ToEndOfQuarter.ToStartOfWeek().AddDays(-1)

    End Sub

#Region "Report"
    Private Sub nudMantelwaescheBetrag_ValueChanged(sender As Object, e As EventArgs) Handles nudMantelwaescheBetrag.ValueChanged
        ' Before the first load, Report is Nothing. ReloadForm copies the current value into each
        ' newly loaded report.
        If Report IsNot Nothing Then Report.MantelwaescheBetrag = nudMantelwaescheBetrag.Value
    End Sub
    Private Sub tsdpDate_Click(sender As Object, e As EventArgs) Handles tsdpDate.Click

    End Sub
#End Region

#Region "Printing"
    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' The button stays disabled until PrintDialogClosed fires, so a second dialog cannot be
        ' opened meanwhile.
        tscmdPrint.Enabled = False
        PrinterAsync.ShowPrintDialogAsync()
    End Sub


    Private WithEvents PrinterAsync As New PrintDialogAsync(Me)

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub

    Private IsPrintCalced As Boolean = False
    Private Sub PrinterAsync_BeginPrint(sender As Object, e As PrintEventArgs) Handles PrinterAsync.BeginPrint
        ' These values are reset for each print job, so the next PrintPage builds a fresh
        ' GridPrinter and numbering restarts at page 1.
        IsPrintCalced = False
        PageNumber = 0
    End Sub

    Private gpReport As GridPrinter
    Private PrintFont As Font = New Font("Verdana", 8.0F)
    Private pCellPadding As SizeF = New SizeF(8.0F, 4.0F)
    Dim PageNumber As Integer

    Private Sub PrinterAsync_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrinterAsync.PrintPage
        ' The GridPrinter needs the page Graphics, so it is created on the first page and then
        ' reused. Its PrintFinished state carries across pages.
        If Not IsPrintCalced Then
            IsPrintCalced = True
            gpReport = New GridPrinter(dgDaten, e.Graphics, PrintFont)
            gpReport.HeaderTextCenter = Me.Text & Environment.NewLine & tsdpDate.Text
            gpReport.HeaderTextRight = "BetriebsNr: " & CompanyId
        End If

        PageNumber += 1


        Dim RemainingRectageF As RectangleF = e.MarginBounds
        Dim pPoint As PointF = New PointF(RemainingRectageF.Left, RemainingRectageF.Top)

        gpReport.PrintHeaderAndFooter(RemainingRectageF, pPoint, e, PageNumber)

        gpReport.AutoScaleToPage(RemainingRectageF, pPoint, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)

        Dim k As Single = GridPrinter.TextScale(e.Graphics) ' texts measure in points on Mono's printer page
        Dim BetragText As String = lblMantelwaescheBetragDesc.Text & ": € " & nudMantelwaescheBetrag.Value.ToString("N2")
        ' The width is multiplied by k for measuring and the result is divided by k. With k = 2, a
        ' 500-wide area is measured at 1000 and a 40×20 result becomes 20×10.
        Dim BetragSize As SizeF = e.Graphics.MeasureString(BetragText, dgDaten.Font, CInt(RemainingRectageF.Width * k))
        BetragSize = New SizeF(BetragSize.Width / k, BetragSize.Height / k)

        Dim HintText As String = lblHint.Text
        Dim HintFont As New Font("Tahoma", 8)
        Dim HintSize As SizeF = e.Graphics.MeasureString(HintText, HintFont, CInt(RemainingRectageF.Width * k))
        HintSize = New SizeF(HintSize.Width / k, HintSize.Height / k)
        ' Space for the hint, plus a 3-unit gap, is taken off the bottom so the grid leaves room
        ' for it on its last page.
        RemainingRectageF.Height -= HintSize.Height + 3


        ' The amount line is drawn on every page, above the grid.
        GridPrinter.DrawText(e.Graphics, BetragText, dgDaten.Font, Brushes.Black, New RectangleF(pPoint, BetragSize), Nothing)
        pPoint.Y += BetragSize.Height + 3

        If gpReport.PrintFinished = False Then
            gpReport.PrintGrid(pPoint, RemainingRectageF, e)

            ' When the grid continues on another page, the hint is skipped and the font is
            ' disposed before returning.
            If e.HasMorePages Then
                HintFont.Dispose()
                Return
            End If
        End If

        pPoint.Y += 3
        GridPrinter.DrawText(e.Graphics, HintText, HintFont, Brushes.Black, New RectangleF(pPoint, HintSize), Nothing)
        HintFont.Dispose()

    End Sub

#End Region

#Region "Reload"
    Private Async Sub cmdKWForward_Click(sender As Object, e As EventArgs) Handles cmdKWForward.Click
        IsBusy = True

        ' DateDiff counts month boundaries crossed. For example, 2 Jan to 29 Mar gives 2 + 1 = 3,
        ' so the period moves by three months.
        Dim countMonth As Integer = DateDiff(DateInterval.Month, tsdpDate.Selector.Start, tsdpDate.Selector.End) + 1
        ' End moves first when going forward, so Start never passes End between the two
        ' assignments.
        tsdpDate.Selector.End = tsdpDate.Selector.End.AddMonths(countMonth)
        tsdpDate.Selector.Start = tsdpDate.Selector.Start.AddMonths(countMonth)


        IsBusy = False
        Await ReloadForm()
    End Sub
    Private Async Sub tsdpDate_DatePeriodChanged(sender As Object, e As EventArgs) Handles tsdpDate.DatePeriodChanged
        If IsBusy Then Return
        IsBusy = True

        tsdpDate.Selector.Start = tsdpDate.Selector.Start.ToStartOfWeek()
        tsdpDate.Selector.End = tsdpDate.Selector.End.ToEndOfWeek()
        ' Example: a range of 371 days gives 53 weeks, which is over the limit, so the range is
        ' reset to the current quarter. A range of 364 days gives 52 weeks, which is kept.
        Dim countWeek As Integer = ((tsdpDate.Selector.End - tsdpDate.Selector.Start).Days + 1) \ 7
        If countWeek > 52 Then
            ShowMessage.ShowMessage.Information("Ausgewählter Zeitraum ist zu groß. Eingabe wird zurückgesetzt.")
            SelectCurrentQuarter()
        End If

        IsBusy = False
        tsdpDate.HideDropDown()
        Await ReloadForm()
    End Sub
    Private Async Sub frmMantelwaesche_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        IsBusy = False
        Await ReloadForm()
    End Sub
    Private Async Function ReloadForm() As Task
        ' Callers clear IsBusy immediately before calling. A call made during a running load does
        ' nothing.
        If IsBusy Then Return
        Try
            IsBusy = True
            Using WaitCursor As New WaitCursor
                Using dgDatenRedraw As New RememberDGRow(dgDaten)
                    ' GetReport reads the selector dates and runs on the thread pool. The grid is
                    ' rebound only after it completes.
                    Report = Await Task.Run(Of MantelwaescheReport)(AddressOf GetReport)

                    ' The numeric value is applied here because ValueChanged only updates a report
                    ' that already exists.
                    Report.MantelwaescheBetrag = nudMantelwaescheBetrag.Value
                    dgDaten.DataSource = Report.Items
                    dgDaten.AutoResizeColumns()

                End Using
            End Using

        Catch ex As Exception
            ShowMessage.ShowMessage.Exception(ex, "Fehler bei Methode frmMantelwaesche.ReloadForm().")
        Finally
            IsBusy = False
        End Try
    End Function

    Private Function GetReport() As MantelwaescheReport
        Return MantelwaescheReport.GetReport(CompanyId, tsdpDate.Selector.Start, tsdpDate.Selector.End)
    End Function
    Private Async Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        Await ReloadForm()
    End Sub
    Private Async Sub cmdKWBack_Click(sender As Object, e As EventArgs) Handles cmdKWBack.Click
        IsBusy = True

        Dim countMonth As Integer = DateDiff(DateInterval.Month, tsdpDate.Selector.Start, tsdpDate.Selector.End) + 1
        ' Start moves first when going back, mirroring the forward handler's order.
        tsdpDate.Selector.Start = tsdpDate.Selector.Start.AddMonths(-countMonth)
        tsdpDate.Selector.End = tsdpDate.Selector.End.AddMonths(-countMonth)

        IsBusy = False
        Await ReloadForm()
    End Sub
#End Region

End Class
