Imports Chronos.Query.Auswertungen
Imports Base.ColorTable.Background

''' <summary>
''' Auswertungen › Tätigkeitssummen: je Mitarbeiter die im Monat auf eine Tätigkeit gebuchten
''' Stunden samt Lagezuschlägen (GetReportJobSum); ohne gewählte Tätigkeit die All-in-Tätigkeiten.
''' </summary>
Public Class frmReportJobSum

    ''' <summary>
    ''' Runs before the first query. The job list and the month are filled while ATFormReloading is
    ''' True, so any change event they raise reaches ReloadForm and returns at once. The first real
    ''' load is left to the Shown handler.
    ''' </summary>
    Private Sub frmReportJobSum_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Form_Light
        tsHead.BackColor = Form_Light
        Me.CompanyIDLabel = tslblFirmaID

        ATFormReloading = True
        ' The empty entry (Id 0) stands for the all-in jobs, as the query reads TaetigkeitId 0.
        Dim jobs As JobCollection = FillCB.mdlMySQL.Taetigkeit(tscbJob.ComboBox, CompanyId, True)
        jobs.Jobs(0).Name = "(All-in-Tätigkeiten)"
        ' Only the month and year of this date matter, because ReloadForm derives both ends of the
        ' range from it.
        tsdpMonth.Selector.SelectedDate = Now.ToStartOfMonth
        ATFormReloading = False
    End Sub

    ''' <summary>
    ''' Refresh paints the form before ReloadForm blocks on the query.
    ''' </summary>
    Private Sub frmReportJobSum_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Refresh()
        ReloadForm()
    End Sub

    Private Sub ReloadForm()
        ' Skips calls made while the form is being filled or while a load is already running, so
        ' only one query runs at a time.
        If ATFormReloading Then Exit Sub
        Using New Base.WaitCursor()
            Me.ATFormReloading = True
            tscmdRefresh.Enabled = False
            tscmdPrint.Enabled = False

            ' The Using block disposes RestoreRows only after the new data source is bound and the
            ' columns are set up.
            Using RestoreRows As New RememberDGRow(dgDaten)
                With dgDaten
                    ' Any day of the selected month gives that month's first to last day. With no
                    ' selection, CInt of Nothing yields 0, the same id as the empty entry.
                    .DataSource = GetReportJobSum(CompanyId, tsdpMonth.Selector.SelectedDate.ToStartOfMonth, tsdpMonth.Selector.SelectedDate.ToEndOfMonth, CInt(tscbJob.ComboBox.SelectedValue))
                    ' Columns are looked up by the enum value used as a column index, so the
                    ' enum's order has to follow the query's column order.
                    .Columns(enGetReportJobSum.UserId).Visible = False
                    .Columns(enGetReportJobSum.Sum).HeaderText = "Stunden"
                    ' F2 shows two decimal places, so a sum of 7.5 hours appears with two digits
                    ' after the separator.
                    .Columns(enGetReportJobSum.Sum).DefaultCellStyle.Format = "F2"
                    .Columns(enGetReportJobSum.Sum).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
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

    Private Sub tscbJob_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tscbJob.SelectedIndexChanged
        ReloadForm()
    End Sub

    Private Sub cmdKWBack_Click(sender As Object, e As EventArgs) Handles cmdKWBack.Click
        ' AddMonths clamps the day to the length of the target month. That does no harm here,
        ' because only month and year are read afterwards.
        tsdpMonth.Selector.SelectedDate = tsdpMonth.Selector.SelectedDate.AddMonths(-1)
        ReloadForm()
    End Sub

    Private Sub cmdKWForward_Click(sender As Object, e As EventArgs) Handles cmdKWForward.Click
        tsdpMonth.Selector.SelectedDate = tsdpMonth.Selector.SelectedDate.AddMonths(1)
        ReloadForm()
    End Sub

    Private Sub tsdpMonth_DateChanged(sender As Object, e As EventArgs) Handles tsdpMonth.DateChanged
        ' Closes the picker as soon as a date is chosen, then reloads for the new month.
        tsdpMonth.HideDropDown()
        ReloadForm()
    End Sub

#Region "Drucken"
    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' Stays disabled until PrintDialogClosed turns it back on, so only one print dialog is
        ' open at a time.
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
        ' Reset for each print job, so every job builds a new GridPrinter on its own Graphics and
        ' numbers its pages from 1.
        IsPrintCalced = False
        PageNumber = 0
    End Sub

    Private Sub PrinterAsync_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        If Not IsPrintCalced Then
            IsPrintCalced = True
            ' Created on the first page because it needs that page's Graphics. The header names
            ' the form, the selected job, and the month and year.
            gpReport = New GridPrinter(dgDaten, e.Graphics, PrintFont)
            gpReport.HeaderTextCenter = Me.Text & ": " & tscbJob.Text & Environment.NewLine & tsdpMonth.Selector.SelectedDate.ToString("MMMM, yyyy")
            gpReport.HeaderTextRight = "BetriebsNr: " & CompanyId
        End If

        ' Incremented before the header is printed, so the first page carries number 1.
        PageNumber += 1
        Dim pageBounds As RectangleF = e.MarginBounds
        Dim pagePoint As New PointF(pageBounds.Left, pageBounds.Top)

        gpReport.PrintHeaderAndFooter(pageBounds, pagePoint, e, PageNumber)
        gpReport.AutoScaleToPage(pageBounds, pagePoint, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)
        ' Grid rows are printed only until the printer reports the grid as finished.
        If Not gpReport.PrintFinished Then
            gpReport.PrintGrid(pagePoint, pageBounds, e)
        End If
    End Sub
#End Region

End Class
