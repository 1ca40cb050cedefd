' Shows each employee's vacation balance for one company as of the date chosen in tsdpDate.
' ReloadForm loads the base rows into the shared table dt, formats the grid and then starts
' bwSums. The worker builds a vacation calculation per row and sends each result through
' ReportProgress, and bwSums_ProgressChanged writes it into dt on the UI thread, using the 1-based
' row number as the row index. ATFormReloading and the disabled toolbar controls stop a second
' reload while the worker runs, and bwSums_RunWorkerCompleted re-enables them. Printing goes
' through PrintDialogAsync, with one GridPrinter built per print job.
Imports Base
Imports Base.Extensions
Imports Chronos.Query.Auswertungen
Imports System.Drawing
Imports System.ComponentModel

Public Class frmUrlaubsliste

    ''' <summary>
    ''' Carries the values captured on the UI thread when the worker starts, so the worker uses the
    ''' settings from that moment even if the controls change later.
    ''' </summary>
    Private Class bwRunEventArgs
        Public ReadOnly Property myDataTable As DataTable
        Public ReadOnly Property EndDate As Date
        Public ReadOnly Property CompanyNr As Integer
        Public ReadOnly Property TrunkType As Vacation.Vacation.TrunkEndType

        Public Sub New(ByVal dt As DataTable, ByVal d As Date, ByVal CompNr As Integer, ByVal trunkEndType As Vacation.Vacation.TrunkEndType)
            _myDataTable = dt
            _EndDate = d
            _CompanyNr = CompNr
            _TrunkType = trunkEndType
        End Sub
    End Class

    ''' <summary>
    ''' One row's result as reported by the worker; UrlTotal is derived, e.g. UrlRest 3.5 and
    ''' UrlHeuer 25 give 28.5.
    ''' </summary>
    Private Class WorkerResult
        Public Property UrlRest As Decimal
        Public Property UrlHeuer As Decimal
        Public ReadOnly Property UrlTotal As Decimal
            Get
                Return UrlRest + UrlHeuer
            End Get
        End Property
        Public Property Wochen As Decimal

        Public Sub New()
        End Sub
        Public Sub New(ByVal restValue As Decimal, ByVal heuerValue As Decimal, ByVal wochenValue As Decimal)
            Me.UrlRest = restValue
            Me.UrlHeuer = heuerValue
            Me.Wochen = wochenValue
        End Sub
    End Class

    ''' <summary>
    ''' Reads and writes the selection of tscbTrunkYear, so it is only meaningful after Load has
    ''' filled that combobox; setting it can raise SelectedIndexChanged, which reloads unless
    ''' ATFormReloading is set.
    ''' </summary>
    Public Property TrunkEnd As Vacation.Vacation.TrunkEndType
        Set(value As Vacation.Vacation.TrunkEndType)
            tscbTrunkYear.ComboBox.SelectedValue = value
        End Set
        Get
            Return CType(tscbTrunkYear.ComboBox.SelectedValue, Vacation.Vacation.TrunkEndType)
        End Get
    End Property

    Private Sub frmUrlaubsliste_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'BW 'cancel' on form closed, not running on cancel or finished
        If Me.bwSums.IsBusy Then
            ' Cancellation is only a request; the loop keeps pumping messages so the worker's
            ' ProgressChanged and RunWorkerCompleted callbacks, which run on the UI thread, can
            ' finish before the form and its grid go away.
            Me.bwSums.CancelAsync()
            While Me.bwSums.IsBusy
                Application.DoEvents()
            End While
        End If
    End Sub


    Private Sub frmUrlaubsliste_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = ColorTable.Background.Form_Light
        Me.tsHead.BackColor = ColorTable.Background.Form_Light

        'Toolstrip Renderer
        Me.tsTools.Renderer = New ToolstripW10Renderer

        'Einstellungen laden
        miShowSignatureCol.Checked = CurrentUser.Settings.Reports.Kontenliste.ShowSignatureCol

        CompanyIDLabel = Me.tslblFirmaID


        'Combobox => Turnusende Cut / Calc
        FillCB.mdlMySQL.[Enum](tscbTrunkYear.ComboBox, Vacation.Vacation.TrunkEndType.Auto.ToDataTable, False)
        Me.tscbTrunkYear.BackColor = ColorTable.Background.Label_Normal

        'Reset dateTimePicker => Handler tsdp_DateChanged
        With Me.tsdpDate
            .Selector.SelectedDate = .Selector.SelectedDate
        End With
    End Sub

    ''' <summary>
    ''' Refresh paints the form before ReloadForm runs its synchronous query on the UI thread.
    ''' </summary>
    Private Sub frmUrlaubsliste_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Refresh()
        ReloadForm()
    End Sub

    ''' <summary>
    ''' Shared between ReloadForm, which fills it, the worker, which reads its rows, and
    ''' bwSums_ProgressChanged, which writes the computed columns back into it.
    ''' </summary>
    Dim dt As DataTable

    Private Sub ReloadForm()
        Using New WaitCursor
            tscbTrunkYear.Enabled = False
            Me.tscmdRefresh.Enabled = False
            Me.tscmdPrint.Enabled = False
            Me.tsdpDate.Enabled = False
            Me.tscmdShowConsumtionAfterStichtag.Enabled = False

            ' While True, the trunk combobox handler does nothing, and the signature menu handler
            ' does nothing until the worker starts. This keeps a
            ' reload from starting itself again. It is reset in bwSums_RunWorkerCompleted once the
            ' worker ends.
            ATFormReloading = True
            Using currentRowHelper = New RememberDGRow(dgUrlaubsliste)
                With Me.dgUrlaubsliste
                    ' Base rows for the company and cutoff date; columns 6 to 9 are filled later
                    ' by the worker.
                    dt = mdlQuery_Auswertungen.GetUrlaubsliste(CompanyId, tsdpDate.Selector.SelectedDate)
                    For Each r As DataRow In dt.Rows
                        ' Entry dates on or before the cutoff move one year forward, e.g. cutoff
                        ' 2024-03-01 turns entry 2020-05-10 into 2021-05-10, while an entry after
                        ' the cutoff stays unchanged.
                        If CDate(r.Item(4)).Date > tsdpDate.Selector.SelectedDate Then Continue For 'ElseIf=> weiterspringen
                        r.Item(4) = CDate(r.Item(4)).AddYears(1)
                    Next
                    .DataSource = dt
                    ' Column 10 visibility and the 1.5x row height follow the menu item, whose
                    ' state Load took from the user settings.
                    .Columns(10).Visible = Me.miShowSignatureCol.Checked

                    If Me.miShowSignatureCol.Checked Then
                        For Each r As DataGridViewRow In Me.dgUrlaubsliste.Rows
                            r.Height = CInt(r.Height * 1.5) '=> Unterschriften
                        Next
                    End If

                    'Spalten formatieren
                    '###########################
                    .Columns(0).Visible = False 'ID
                    .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter 'Datum Eintritt
                    .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight 'UAA
                    .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight 'Wochen
                    .Columns(7).DefaultCellStyle.Format = "F2" ' => 2 Stellen nach d.P
                    .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns(8).DefaultCellStyle.Format = "F2" ' => 2 Stellen nach d.P
                    .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    With .Columns(9)
                        .DefaultCellStyle.Format = "F2" ' => 2 Stellen nach d.P
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .DefaultCellStyle.NullValue = "N/A"
                        ' Falls back to the grid's default font when the column has no inherited
                        ' font, so the bold font always has a base.
                        .DefaultCellStyle.Font = New Font(If(.InheritedStyle.Font, dgUrlaubsliste.DefaultCellStyle.Font), FontStyle.Bold) ' Mono: InheritedStyle erbt die Schrift des Grids nicht
                    End With

                    'https://support.microsoft.com/en-us/kb/968726
                    For Each c As DataGridViewColumn In dgUrlaubsliste.Columns
                        ' Each column ends at the wider of two measurements: all cells with
                        ' header, measured while not sortable so no sort-glyph room is counted,
                        ' and the displayed cells without header after the sort mode is restored;
                        ' e.g. header 80 and data 120 gives 120, header 80 and data 50 gives 80.
                        Dim originalSortMode As DataGridViewColumnSortMode = c.SortMode
                        Dim minColumWidth As Integer = 0
                        '#2ColumnWidth Compare
                        '1. All Cells
                        c.SortMode = DataGridViewColumnSortMode.NotSortable
                        dgUrlaubsliste.AutoResizeColumn(c.Index, DataGridViewAutoSizeColumnMode.AllCells)
                        '2. 100% HeaderText
                        minColumWidth = c.Width
                        c.SortMode = originalSortMode
                        dgUrlaubsliste.AutoResizeColumn(c.Index, DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader)
                        '3. ReWidth
                        c.Width = Math.Max(c.Width, minColumWidth)
                    Next
                End With
            End Using 'currentRowHelper = New RememberDGRow(dgUrlaubsliste)

            ' The bar's maximum is the row count, but it only advances for rows whose result the
            ' worker actually writes back.
            pbBW.Value = 0
            pbBW.Maximum = dt.Rows.Count
            pbBW.Visible = True

            ' Passes the same dt object that ProgressChanged later updates, so the row order the
            ' worker walks matches the indexes written back.
            Me.bwSums.RunWorkerAsync(New bwRunEventArgs(dt, Me.tsdpDate.Selector.SelectedDate, CompanyId, TrunkEnd))
            tscmdBWStop.Visible = True

            ' Right after RunWorkerAsync the worker normally reports busy, so
            ' bwSums_RunWorkerCompleted is the usual place where the controls are enabled again.
            If Not Me.bwSums.IsBusy Then
                ATFormReloading = False
                Me.tscmdPrint.Enabled = True
                Me.tscmdRefresh.Enabled = True
                Me.tsdpDate.Enabled = True
                Me.tscmdShowConsumtionAfterStichtag.Enabled = True
                tscbTrunkYear.Enabled = True
            End If
        End Using 'Waitcursor
    End Sub

    Private Sub tsdpDate_DateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsdpDate.DateChanged
        tsdpDate.HideDropDown()
        ReloadForm()
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        Me.ReloadForm()
    End Sub

    ''' <summary>
    ''' Only requests cancellation; DoWork checks the request before each row.
    ''' </summary>
    Private Sub tscmdBWStop_Click(sender As Object, e As EventArgs) Handles tscmdBWStop.Click
        Me.bwSums.CancelAsync()
    End Sub

    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' Stays disabled until PrinterAsync_PrintDialogClosed, so a second print dialog cannot be
        ' opened meanwhile.
        tscmdPrint.Enabled = False
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

    Private WithEvents PrinterAsync As New PrintDialogAsync(Me)
    Private gpReport As GridPrinter
    Private PrintFont As New Font("Verdana", 8)
    Private pCellPadding As New SizeF(8, 4)
    Private PageNumber As Integer
    Private IsPrintCalced As Boolean = False

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub

    Private Sub PrinterAsync_BeginPrint(sender As Object, e As Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        ' Reset per print job so the next job builds a fresh GridPrinter and numbers its pages
        ' from 1.
        IsPrintCalced = False
        PageNumber = 0
    End Sub

    Private Sub PrinterAsync_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        'Nur beim ersten Mal Printer kalkulieren
        If Not IsPrintCalced Then
            IsPrintCalced = True
            ' Built from the first page's Graphics and reused for the remaining pages of the job;
            ' column 9 is printed bold to match the grid.
            gpReport = New GridPrinter(Me.dgUrlaubsliste, e.Graphics, PrintFont)
            gpReport(dgUrlaubsliste.Columns(9).Index) = New Font(PrintFont, FontStyle.Bold)

            Dim strTrunkEnd As String = Me.Text & Environment.NewLine & "Stichtag: " & tsdpDate.Selector.SelectedDate.ToShortDateString
            ' The header reads the form title, then the cutoff date, with "(aliquotiert)" appended
            ' only for TruncCalcEnd.
            If TrunkEnd = Vacation.Vacation.TrunkEndType.TruncCalcEnd Then strTrunkEnd &= " (aliquotiert)"
            gpReport.HeaderTextCenter = strTrunkEnd
            gpReport.HeaderTextRight = "BetriebsNr: " & CompanyId
        End If

        PageNumber += 1
        Dim pTopLeft As New PointF(e.MarginBounds.Left, e.MarginBounds.Top)
        ' The header and footer are drawn on every page with the incremented page number, before
        ' the grid is scaled and printed.
        gpReport.PrintHeaderAndFooter(e.MarginBounds, pTopLeft, e, PageNumber)
        gpReport.AutoScaleToPage(e.MarginBounds, pTopLeft, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)

        If Not gpReport.PrintFinished Then
            gpReport.PrintGrid(pTopLeft, e.MarginBounds, e)
            ' PrintGrid decides through e.HasMorePages whether another page follows.
            If e.HasMorePages Then Return
        End If
    End Sub

    '############# BackgroundWorker Events #############

    Private Sub bwSums_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwSums.DoWork

        'Parameters:
        '1. myDataTable As DataTable => grid
        '2. EndDate As Date
        '3. CompanyNr As Integer
        '4. TrunkType As Vacation.Vacation.TrunkEndType

        Dim arg = CType(e.Argument, bwRunEventArgs)

        'Auf Zeile 1 => Titel Excel
        Dim rowNr As Integer = 1

        ' rowNr stays aligned with the row position in every branch, so ProgressChanged can map it
        ' back to dt row rowNr - 1.
        For Each r As DataRow In arg.myDataTable.Rows

            '#############
            Dim VacUser As Vacation.VacUserInfo

            'Cancellation
            If bwSums.CancellationPending Then
                ' Progress 0 with no state is ignored by ProgressChanged, so this report writes
                ' nothing.
                bwSums.ReportProgress(0, Nothing)
                e.Cancel = True
                Exit Sub
            End If

            Dim uid As Integer = DirectCast(r.Item(0), Integer)
            ' The start date is fixed; the calculation runs up to the cutoff with the chosen trunk
            ' type and the current state of the consumption-after-cutoff button.
            VacUser = New Vacation.VacUserInfo(uid, #1900-01-01#, arg.EndDate, arg.TrunkType, tscmdShowConsumtionAfterStichtag.Checked)

            ' Rows without automatic calculation are skipped without a report and keep the values
            ' the query returned.
            If Not VacUser.IsAutoCalc Then
                rowNr += 1
                Continue For
            End If

            'Nur berechnen, wenn automatische Berechnung eingeschaltet ist.
            Dim res As WorkerResult = Nothing

            ' With no vacation years, or an open last year without turnus items, res stays Nothing
            ' and the row is left unchanged.
            If VacUser.VacYears.Count > 0 Then
                Dim lastVacYear As Vacation.VacYear = VacUser.VacYears.Last
                If lastVacYear.IsClosed Then
                    ' A closed year supplies its closed carry-over and closed value directly.
                    res = New WorkerResult(lastVacYear.VacOverflowClosed, lastVacYear.VacValueClosed, lastVacYear.VacWeeks)
                ElseIf lastVacYear.TurnusItems.Count > 0 Then
                    Dim lastTurnus = lastVacYear.TurnusItems.Last
                    ' Adds the offsets of maternity leaves that begin within the last turnus, e.g.
                    ' offsets 2 and 3 raise the current-year value by 5.
                    Dim lastMaternByTurnus = lastVacYear.MaternityLeaveItems.Where(Function(m) (m.Begin.Between(lastTurnus.Begin, lastTurnus.End))).Sum(Function(m) m.VacOffset)
                    res = New WorkerResult(lastTurnus.VacOverflowClosed, lastTurnus.VacValueClosed + lastMaternByTurnus _
                                           , VacUser.VacYears.Last.VacWeeks)
                End If
            End If

            ' => BW ruft bwSums_ProgressChanged auf.
            bwSums.ReportProgress(rowNr, res)
            rowNr += 1
        Next
    End Sub


    Private Sub bwSums_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwSums.ProgressChanged
        ' The 1-based row number sent by DoWork; 0 marks the cancellation report.
        Dim i As Integer = e.ProgressPercentage

        Try
            If i > 0 AndAlso e.UserState IsNot Nothing Then
                Dim res As WorkerResult = CType(e.UserState, WorkerResult)

                'Resultat in Tabelle schreiben
                '0 => ID
                '1 => Vorname
                '2 => Nachname
                '3 => HNr
                '4 => Eintritt
                '5 => UAA
                dt.Rows.Item(i - 1).Item(6) = res.Wochen
                ' Columns 6 to 9 are overwritten in place, and the bound grid shows the new
                ' values.
                dt.Rows.Item(i - 1).Item(7) = res.UrlRest
                dt.Rows.Item(i - 1).Item(8) = res.UrlHeuer
                dt.Rows.Item(i - 1).Item(9) = res.UrlTotal

                ' Columns are resized after every row so the widths follow the growing values.
                dgUrlaubsliste.AutoResizeColumns()
                pbBW.PerformStep()
            End If
        Catch ex As Exception
            ' On any failure while writing the row, the four computed cells are cleared; column 9
            ' then shows its "N/A" null text.
            dt.Rows.Item(i - 1).Item(6) = DBNull.Value
            dt.Rows.Item(i - 1).Item(7) = DBNull.Value
            dt.Rows.Item(i - 1).Item(8) = DBNull.Value
            dt.Rows.Item(i - 1).Item(9) = DBNull.Value
        End Try
    End Sub

    Private Sub bwSums_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwSums.RunWorkerCompleted
        For Each c As DataGridViewColumn In dgUrlaubsliste.Columns
            Select Case c.Index
                ' Only the total column is widened again after all rows are written, and it never
                ' becomes narrower than before.
                Case mdlQuery_Auswertungen.enGetUrlaubsliste.UrlGesamt
                    'Leerzeichen einberechnen
                    Dim originalWidth As Integer = c.Width
                    dgUrlaubsliste.AutoResizeColumn(c.Index, DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader)
                    c.Width = Math.Max(c.Width, originalWidth)
            End Select
        Next

        pbBW.Visible = False
        tscmdBWStop.Visible = False

        ' Runs after a normal finish and after cancellation, ending the reload and re-enabling the
        ' controls that ReloadForm disabled.
        ATFormReloading = False
        Me.tscmdPrint.Enabled = True
        Me.tscmdRefresh.Enabled = True
        Me.tsdpDate.Enabled = True
        Me.tscmdShowConsumtionAfterStichtag.Enabled = True
        tscbTrunkYear.Enabled = True
    End Sub

    Private Sub tscbTrunkYear_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tscbTrunkYear.SelectedIndexChanged
        ' Ignored while a reload is in progress, so filling or setting the combobox during a
        ' reload does not start another reload.
        If Not ATFormReloading Then Me.ReloadForm()
    End Sub


    Private Sub dgUrlaubsliste_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgUrlaubsliste.CellContentClick
    End Sub

    Private Sub dgUrlaubsliste_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgUrlaubsliste.CellFormatting
        'ForeColor: Rot für negative Werte
        '0 => ID
        '1 => Vorname
        '2 => Nachname
        '3 => HNr
        '4 => Eintritt
        '5 => UAA
        '6 => Wochen
        '7 => Rest
        '8 => Heuer
        '9 => Total
        '10 => Abgerechnet
        Dim enInfo As mdlQuery_Auswertungen.enGetUrlaubsliste = CType(e.ColumnIndex, mdlQuery_Auswertungen.enGetUrlaubsliste)
        Select Case enInfo
            Case mdlQuery_Auswertungen.enGetUrlaubsliste.UrlRest,
                 mdlQuery_Auswertungen.enGetUrlaubsliste.UrlHeuer,
                 mdlQuery_Auswertungen.enGetUrlaubsliste.UrlGesamt
                ' The cell text is parsed as a number, and values below zero are shown red in the
                ' carry-over, current-year and total columns.
                dgUrlaubsliste(e.ColumnIndex, e.RowIndex).Style.ForeColor = If(e.Value.ToString.ToDouble < 0, Color.Red, SystemColors.ControlText)
        End Select
    End Sub

    Private Sub dgUrlaubsliste_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgUrlaubsliste.CellDoubleClick
        If dgUrlaubsliste.CurrentRow Is Nothing Then Exit Sub 'Sicherstellen, dass eine Zeile selektiert ist.

        ' Cell 0 holds the ID; the name is built as cell 2 then cell 1, e.g. "Muster Max".
        Dim UserNr = CType(dgUrlaubsliste.CurrentRow.Cells(0).Value, Integer)
        Dim UserName As String = dgUrlaubsliste.CurrentRow.Cells(2).Value.ToString & " " & dgUrlaubsliste.CurrentRow.Cells(1).Value.ToString

        ' The details form gets the same cutoff, trunk type and consumption setting as the list,
        ' so its figures are calculated the same way.
        Dim TrunkEndType As Vacation.Vacation.TrunkEndType = CType(tscbTrunkYear.ComboBox.SelectedValue, Vacation.Vacation.TrunkEndType)
        Chronos.frmVacationDetails.ShowForm(UserNr, CompanyId, UserName, tsdpDate.Selector.SelectedDate, TrunkEndType, tscmdShowConsumtionAfterStichtag.Checked)
    End Sub

    Private Sub miShowSignatureCol_Click(sender As Object, e As EventArgs) Handles miShowSignatureCol.Click
    End Sub
    Private Sub miShowSignatureCol_CheckedChanged(sender As Object, e As EventArgs) Handles miShowSignatureCol.CheckedChanged
        ' During a reload, before the worker starts, ReloadForm itself sets column visibility and row heights.
        If ATFormReloading AndAlso Not Me.bwSums.IsBusy Then Exit Sub

        ' Outside a reload the change is applied at once and saved to the user settings.
        dgUrlaubsliste.Columns(10).Visible = Me.miShowSignatureCol.Checked
        'Einstellungen abspeichern
        CurrentUser.Settings.Reports.Kontenliste.ShowSignatureCol = Me.miShowSignatureCol.Checked

        If Me.miShowSignatureCol.Checked Then
            For Each r As DataGridViewRow In Me.dgUrlaubsliste.Rows
                ' Each check multiplies the current height, e.g. 22 becomes 33; unchecking resets
                ' the heights with AutoResizeRows instead of dividing.
                r.Height = CInt(r.Height * 1.5) '=> Unterschriften
            Next
        Else
            dgUrlaubsliste.AutoResizeRows()
        End If
    End Sub

    Private Sub tscmdShowConsumtionAfterStichtag_CheckedChanged(sender As Object, e As EventArgs) Handles tscmdShowConsumtionAfterStichtag.CheckedChanged

    End Sub
    Private Sub tscmdShowConsumtionAfterStichtag_Click(sender As Object, e As EventArgs) Handles tscmdShowConsumtionAfterStichtag.Click
        If tscmdShowConsumtionAfterStichtag.Checked Then
            tscmdShowConsumtionAfterStichtag.Image = My.Resources.CheckedTrue
        Else
            tscmdShowConsumtionAfterStichtag.Image = My.Resources.CheckedFalse
        End If
        ' Triggers a full reload so the worker recalculates every row with the new setting.
        tscmdRefresh.PerformClick()
    End Sub
End Class
