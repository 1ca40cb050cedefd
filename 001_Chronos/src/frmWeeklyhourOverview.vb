''' <summary>
''' A yearly overview of weekly working hours per employee, shown in a grid and printable.
''' ReloadForm is the central path: it fetches rows for the selected year, adds the "Tage" and
''' "WSAvg" columns, and fills Tage from each row's start and end date. The toolbar buttons, year
''' stepping, the date picker and the archive toggle all end in ReloadForm. IsBusy disables these
''' controls and sets ATFormReloading while a load runs. Printing goes through PrinterAsync events:
''' BeginPrint resets the per-job state, and each PrintPage call draws the header and then the next
''' part of dgDaten through one GridPrinter.
''' </summary>
Public Class frmWeeklyhourOverview
    Inherits ATFormEx

    ''' <summary>
    ''' Grid column indexes, read by position. Entries 0 to 7 must match the column order returned
    ''' by GetWeeklyHoursOverview; Tage and WSAvg are the two columns ReloadForm appends after them.
    ''' </summary>
    Private Enum enDG
        MAID = 0
        Nachname = 1
        Vorname = 2
        Eintritt = 3
        Austritt = 4
        Beginn = 5
        Ende = 6
        WS = 7
        Tage = 8
        WSAvg = 9
    End Enum

    ''' <summary>
    ''' Verwaltet die Abfrage für Durchschnittsberechnungen
    ''' </summary>
    Private Class WeeklyHours
        Dim MAID As Integer
        Dim Days As New List(Of Integer)
        Dim WS As New List(Of Double)

        ''' <summary>
        ''' Days and WS are parallel lists, so each call adds one entry to both at the same index.
        ''' </summary>
        Sub Add(iDays As Integer, dWS As Double)
            Me.Days.Add(iDays)
            Me.WS.Add(dWS)

        End Sub

        ''' <summary>
        ''' Day-weighted mean of WS. For example, 10 days at 40 and 20 days at 20 give (400 + 400) /
        ''' 30 ≈ 26.67.
        ''' </summary>
        Function Average() As Double
            Dim dSum As Double
            Dim iDaysSum As Integer
            For i As Integer = 0 To Me.Days.Count - 1
                dSum += Me.Days.Item(i) * Me.WS.Item(i)
                iDaysSum += Me.Days.Item(i)
            Next

            ' With no entries, the sum is 0.0 divided by 0, which for Double gives NaN instead of
            ' an exception.
            Return dSum / iDaysSum
        End Function
    End Class


    Private prv_IsBusy As Boolean
    Public Property IsBusy As Boolean
        Get
            Return prv_IsBusy
        End Get
        Set(value As Boolean)
            prv_IsBusy = value
            ' Setting ATFormReloading here lets dsMonth_DateChanged ignore date changes while a
            ' reload is running.
            ATFormReloading = value
            tscmdRefresh.Enabled = Not value
            tscmdPrint.Enabled = Not value
            tsdpMonth.Enabled = Not value
            cmdKWBack.Enabled = Not value
            cmdKWForward.Enabled = Not value
            tsckShowArchive.Enabled = Not value


        End Set
    End Property

    Private Sub frmAbwesenheitskontenliste_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.BackColor = Base.ColorTable.Background.Form_Light

        tsHead.BackColor = Base.ColorTable.Background.Form_Light

        Me.CompanyIDLabel = tslblFirmaID

        ' Only the year of this date is used anywhere, so it is set to January 1 of the current
        ' year.
        tsdpMonth.Selector.SelectedDate = New Date(Microsoft.VisualBasic.Now.Year, 1, 1)

    End Sub

    Private Sub frmAbwesenheitskontenliste_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Paints the form first so it appears before the possibly slow data load.
        Me.Refresh()


        ReloadForm()
    End Sub

    Private Sub ReloadForm()

        Using New Base.WaitCursor
            Me.IsBusy = True
            Using sr As New RememberDGRow(Me.dgDaten)

                Dim dg As DataGridView
                dg = Me.dgDaten


                ' The rows returned depend on the company, the selected year and whether archived
                ' entries are included.
                Dim dtDaten As DataTable = Query.Auswertungen.mdlQuery_Auswertungen.GetWeeklyHoursOverview(Me.CompanyId, Me.tsdpMonth.Selector.SelectedDate.Year, Me.tsckShowArchive.Checked)

                ' These columns are added after the query columns, which puts them at enDG.Tage
                ' (8) and enDG.WSAvg (9).
                dtDaten.Columns.Add("Tage", GetType(Integer))
                dtDaten.Columns.Add("WSAvg", GetType(Double))

                dg.DataSource = dtDaten

                dgDaten.Columns.Item(enDG.WS).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgDaten.Columns.Item(enDG.Tage).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                For Each dgRow As DataGridViewRow In dg.Rows
                    Dim dFirstDay As Date = dgRow.Cells.Item(enDG.Beginn).Value
                    Dim dLastDay As Date

                    ' An open end date counts as running to December 31 of the selected year.
                    If IsDBNull(dgRow.Cells.Item(enDG.Ende).Value) Then
                        dLastDay = New Date(Me.tsdpMonth.Selector.SelectedDate.Year, 12, 31)
                    Else
                        dLastDay = dgRow.Cells.Item(enDG.Ende).Value
                    End If

                    ' The count is inclusive. A start of Jan 1 and an end of Dec 31 in a non-leap
                    ' year give a DateDiff of 364, so Tage is 365.
                    Dim iDays As Integer = DateDiff(DateInterval.Day, dFirstDay, dLastDay)
                    dgRow.Cells.Item(enDG.Tage).Value = iDays + 1

                    Dim whHours As New List(Of WeeklyHours)


                Next

                dg.AutoResizeColumns()


                dg = Nothing
            End Using

            Me.IsBusy = False
        End Using
    End Sub

    Private Sub tsdpDate_DateChanged(sender As Object, e As EventArgs)
        Me.tsdpMonth.HideDropDown()

        ReloadForm()
    End Sub

    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        tscmdPrint.Enabled = False
        Me.PrinterAsync.ShowPrintDialogAsync()

    End Sub
    ''' <summary>
    ''' Print state is shared across the PrintPage calls of one print job.
    ''' </summary>
    Dim WithEvents PrinterAsync As New PrintDialogAsync(Me)
    Dim gpReport As GridPrinter
    Dim PrintFont As New Font("Verdana", 8)
    Dim pCellPadding As New SizeF(8, 4)
    Private PageNumber As Integer
    Dim IsPrintCalced As Boolean = False
    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        Me.tscmdPrint.Enabled = True
    End Sub

    Private Sub PrinterAsync_BeginPrint(sender As Object, e As Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        ' Für jeden Vorgang
        IsPrintCalced = False
        PageNumber = 0
    End Sub
    Private Sub PrinterAsync_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        If Not IsPrintCalced Then
            IsPrintCalced = True

            gpReport = New GridPrinter(Me.dgDaten, e.Graphics, PrintFont)

            gpReport.HeaderTextCenter = "Dienstausmaß" & Environment.NewLine &
                            "Jahresübersicht " & Me.tsdpMonth.Selector.SelectedDate.ToString("yyyy")
            gpReport.HeaderTextRight = "BetriebsNr: " & Me.CompanyId

        End If

        Dim pfPosition As New PointF
        Dim rectBounds As RectangleF

        PageNumber += 1

        rectBounds = e.MarginBounds
        pfPosition = New PointF(rectBounds.Left, rectBounds.Top)

        ' Only dynamic
        gpReport.PrintHeaderAndFooter(rectBounds, pfPosition, e, Me.PageNumber)

        ' Autoscale
        gpReport.AutoScaleToPage(rectBounds, pfPosition, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)

        If gpReport.PrintFinished = False Then
            gpReport.PrintGrid(pfPosition, rectBounds, e)

            ' Setting HasMorePages to true makes the print system raise PrintPage again for the
            ' next page.
            If e.HasMorePages Then
                Exit Sub

            End If
        End If

        ' End of Report
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        Me.ReloadForm()
    End Sub

    Private Sub cmdKWBack_Click(sender As Object, e As EventArgs) Handles cmdKWBack.Click
        ' Steps the year back by one. The following ReloadForm then uses the new year.
        Me.tsdpMonth.Selector.SelectedDate = Me.tsdpMonth.Selector.SelectedDate.AddYears(-1)
        ReloadForm()
    End Sub

    Private Sub cmdKWForward_Click(sender As Object, e As EventArgs) Handles cmdKWForward.Click
        Me.tsdpMonth.Selector.SelectedDate = Me.tsdpMonth.Selector.SelectedDate.AddYears(1)
        ReloadForm()
    End Sub

    Private Sub dsMonth_DateChanged(sender As Object, e As EventArgs) Handles tsdpMonth.DateChanged
        ' Date changes made while IsBusy is set are ignored here, so a running reload is not
        ' restarted.
        If Me.ATFormReloading = False Then
            Me.tsdpMonth.HideDropDown()

            Me.ReloadForm()

        End If
    End Sub

    Private Sub tsckShowArchive_Click(sender As Object, e As EventArgs) Handles tsckShowArchive.Click
        Using New Base.WaitCursor
            Me.tsckShowArchive.Enabled = False
            ' The toolbar item shows its state only through this image, so the image is swapped to
            ' match Checked before reloading.
            If Me.tsckShowArchive.Checked Then
                Me.tsckShowArchive.Image = My.Resources.Resources.CheckedTrue
            Else
                Me.tsckShowArchive.Image = My.Resources.Resources.CheckedFalse
            End If

            Me.ReloadForm()
            Me.tsckShowArchive.Enabled = True
        End Using
    End Sub


End Class
