Imports Chronos.Query.Auswertungen
Imports Base.ColorTable.Background

''' <summary>
''' Auswertungen › Krankenstände (Tage): je Krankenstand, Arztbesuch und Pflegeurlaub, der in den
''' gewählten Monat fällt, die Kalendertage darin (GetKrankenstandsTage).
''' </summary>
Public Class frmKrankstandsTage

    Private Sub frmKrankstandsTage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Form_Light
        tsHead.BackColor = Form_Light
        Me.CompanyIDLabel = tslblFirmaID

        ' The grid always queries whole months, so any day would do, but the selector starts on
        ' the first day of the current month.
        tsdpMonth.Selector.SelectedDate = Now.ToStartOfMonth
    End Sub

    Private Sub frmKrankstandsTage_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Refresh paints the form first, so the window is visible while the first query runs under
        ' the wait cursor.
        Me.Refresh()
        ReloadForm()
    End Sub

    Private Sub ReloadForm()
        ' The back, forward, refresh and date-change handlers all call ReloadForm, and a call that
        ' arrives while a load is still running is dropped.
        If ATFormReloading Then Exit Sub
        Using New Base.WaitCursor()
            Me.ATFormReloading = True
            tscmdRefresh.Enabled = False
            tscmdPrint.Enabled = False

            Using RestoreRows As New RememberDGRow(dgDaten)
                With dgDaten
                    ' The range is the whole calendar month of the selected date. For example, any
                    ' day in February gives the first to the last day of February.
                    .DataSource = GetKrankenstandsTage(CompanyId, tsdpMonth.Selector.SelectedDate.ToStartOfMonth, tsdpMonth.Selector.SelectedDate.ToEndOfMonth)
                    ' The captions are set again after every bind because a new data source can
                    ' regenerate the columns.
                    .Columns(enGetKrankenstandsTage.Name).HeaderText = "Mitarbeiter"
                    .Columns(enGetKrankenstandsTage.KRK).HeaderText = "Krank"
                    .Columns(enGetKrankenstandsTage.ARZ).HeaderText = "Arzt"
                    .Columns(enGetKrankenstandsTage.PFL).HeaderText = "Pflegeurlaub"
                    ' Only the three count columns are right-aligned, so their numbers line up.
                    For Each c As enGetKrankenstandsTage In {enGetKrankenstandsTage.KRK, enGetKrankenstandsTage.ARZ, enGetKrankenstandsTage.PFL}
                        .Columns(c).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Next
                    .AutoResizeColumns()
                End With
            End Using

            tscmdPrint.Enabled = True
            tscmdRefresh.Enabled = True
            Me.ATFormReloading = False
        End Using
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Sub cmdKWBack_Click(sender As Object, e As EventArgs) Handles cmdKWBack.Click
        ' The month step works on the raw selected date. ReloadForm then widens it to the whole
        ' month.
        tsdpMonth.Selector.SelectedDate = tsdpMonth.Selector.SelectedDate.AddMonths(-1)
        ReloadForm()
    End Sub

    Private Sub cmdKWForward_Click(sender As Object, e As EventArgs) Handles cmdKWForward.Click
        tsdpMonth.Selector.SelectedDate = tsdpMonth.Selector.SelectedDate.AddMonths(1)
        ReloadForm()
    End Sub

    Private Sub tsdpMonth_DateChanged(sender As Object, e As EventArgs) Handles tsdpMonth.DateChanged
        ' The drop-down closes after a pick before the reload starts.
        tsdpMonth.HideDropDown()
        ReloadForm()
    End Sub

#Region "Drucken"
    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' The button stays disabled until PrintDialogClosed, so only one print dialog can be
        ' pending.
        tscmdPrint.Enabled = False
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

    Private WithEvents PrinterAsync As New PrintDialogAsync(Me)
    Private gpReport As GridPrinter
    Private PrintFont As New Font("Verdana", 8)
    Private PageNumber As Integer
    Private IsPrintCalced As Boolean = False

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub

    Private Sub PrinterAsync_BeginPrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        ' Each print job resets these, so the GridPrinter is rebuilt and page numbers start at 1
        ' again.
        IsPrintCalced = False
        PageNumber = 0
    End Sub

    Private Sub PrinterAsync_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        ' The GridPrinter is built only on the first page, from that page's Graphics and the grid
        ' as it is then. Later pages reuse it and continue where it stopped.
        If Not IsPrintCalced Then
            IsPrintCalced = True
            gpReport = New GridPrinter(dgDaten, e.Graphics, PrintFont)
            gpReport.HeaderTextCenter = Me.Text & Environment.NewLine & tsdpMonth.Selector.SelectedDate.ToString("MMMM, yyyy")
            gpReport.HeaderTextRight = "BetriebsNr: " & CompanyId
        End If

        ' The counter is incremented before printing, so the first page is numbered 1.
        PageNumber += 1
        Dim pageBounds As RectangleF = e.MarginBounds
        Dim pagePoint As New PointF(pageBounds.Left, pageBounds.Top)

        gpReport.PrintHeaderAndFooter(pageBounds, pagePoint, e, PageNumber)
        gpReport.AutoScaleToPage(pageBounds, pagePoint, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)
        ' Once PrintFinished is set, a further page gets only its header and footer.
        If Not gpReport.PrintFinished Then
            gpReport.PrintGrid(pagePoint, pageBounds, e)
        End If
    End Sub
#End Region

End Class
