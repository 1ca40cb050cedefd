Imports Chronos.Query.Abwesenheit.mdlQuery_Abwesenheit
Imports Chronos.TimeWalker.TimeWalker
Imports Base.ColorTable.Background

''' <summary>
''' Mitarbeiter › Zeitsaldo vorausberechnen: der Zeitausgleich-Saldo bis gestern und die Prognose
''' (TimeWalker.Forecast) mit ihren Einträgen bis zum gewählten oder automatisch ermittelten Tag.
''' </summary>
Public Class frmZADetails

    Private Sub frmZADetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Form_Light
        tsHead.BackColor = Form_Light
        ssFooter.BackColor = Form_Light
        UsernameLabel = tslblUsername
    End Sub

    Private Sub frmZADetails_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The form is painted once before the forecast runs, so the window is not blank while the
        ' wait cursor shows.
        Me.Refresh()
        ReloadForm()
    End Sub

    Private Sub ReloadForm()
        If ATFormReloading Then Exit Sub
        Using New Base.WaitCursor()
            ATFormReloading = True
            tscmdRefresh.Enabled = False
            tscmdPrint.Enabled = False

            Dim today As Date = Query.ServerVariables.mdlQuery_ServerVariables.CurrDate
            ' With Auto checked, #1/1/1900# is passed instead of a chosen day. Forecast then picks
            ' the end day itself and returns it in fc.EndDate.
            Dim fc As ForeCastResult = Forecast(UserID, CompanyId, If(tsckAuto.Checked, #1/1/1900#, tsdpDate.Selector.SelectedDate))
            ' The forecast counts the account's bookings from today on, so today's bookings are
            ' taken out of the balance it starts from.
            Dim saldo As Decimal = GetAbwKontoSaldo(UserID, GrundID.Zeitausgleich, today) - GetAbwKontoBetweenDates(UserID, GrundID.Zeitausgleich, today, today).Value

            Dim dt As New DataTable
            dt.Columns.Add("Datum", GetType(Date))
            dt.Columns.Add("Grund", GetType(String))
            dt.Columns.Add("Stunden", GetType(Decimal))
            For Each d As ForeCastDetails In fc.ForeCastDetailRows
                dt.Rows.Add(d.Date, d.ReasonText, d.Value)
            Next
            With dgDetails
                .DataSource = dt
                .Columns(0).DefaultCellStyle.Format = "ddd, dd.MM.yyyy"
                .Columns(2).DefaultCellStyle.Format = "F2"
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .AutoResizeColumns()
            End With

            ' Shows the day the forecast ended on, which in Auto mode is the computed day. The
            ' DateChanged this may raise is ignored because the flag is still set.
            tsdpDate.Selector.SelectedDate = fc.EndDate
            sslblSaldo.Text = $"Saldo bis gestern: {saldo:F2}"
            ' The forecast adds fc.Sum to the balance up to yesterday. For example, 8.00 plus
            ' -10.50 gives -2.50, which the next line shows in red. "(Austritt)" is added when
            ' fc.IsAustritt is set.
            sslblForecast.Text = $"Saldo am {fc.EndDate:d}{If(fc.IsAustritt, " (Austritt)", "")}: {saldo + fc.Sum:F2}"
            sslblForecast.ForeColor = If(saldo + fc.Sum < 0, Color.Red, SystemColors.ControlText)
            sslblForecast.ToolTipText = fc.ToString

            tscmdPrint.Enabled = True
            tscmdRefresh.Enabled = True
            ATFormReloading = False
        End Using
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Sub tsckAuto_Click(sender As Object, e As EventArgs) Handles tsckAuto.Click
        ' The date picker can be used only when Auto is off. The form reloads either way.
        tsdpDate.Enabled = Not tsckAuto.Checked
        ReloadForm()
    End Sub

    Private Sub tsdpDate_DateChanged(sender As Object, e As EventArgs) Handles tsdpDate.DateChanged
        ' The drop-down is closed before the reload runs under the wait cursor.
        tsdpDate.HideDropDown()
        ReloadForm()
    End Sub

#Region "Drucken"
    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' Print is re-enabled only in PrintDialogClosed, so a second dialog cannot be opened
        ' meanwhile.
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
        ' Each print job starts fresh: the first page builds a new GridPrinter and page numbers
        ' restart at 1.
        IsPrintCalced = False
        PageNumber = 0
    End Sub

    Private Sub PrinterAsync_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        If Not IsPrintCalced Then
            IsPrintCalced = True
            ' Built once per job, on the first page's Graphics. The same GridPrinter is then
            ' reused on later pages, and its header text is taken from the current balance labels.
            gpReport = New GridPrinter(dgDetails, e.Graphics, PrintFont)
            gpReport.HeaderTextCenter = Me.Text & ": " & Username & Environment.NewLine & sslblSaldo.Text & " / " & sslblForecast.Text
            gpReport.HeaderTextRight = "BetriebsNr: " & CompanyId
        End If

        PageNumber += 1
        Dim pageBounds As RectangleF = e.MarginBounds
        Dim pagePoint As New PointF(pageBounds.Left, pageBounds.Top)

        gpReport.PrintHeaderAndFooter(pageBounds, pagePoint, e, PageNumber)
        gpReport.AutoScaleToPage(pageBounds, pagePoint, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)
        ' PrintGrid runs only while PrintFinished is False.
        If Not gpReport.PrintFinished Then
            gpReport.PrintGrid(pagePoint, pageBounds, e)
        End If
    End Sub
#End Region

End Class
