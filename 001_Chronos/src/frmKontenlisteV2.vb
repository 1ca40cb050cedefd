' Shows a list of accounts for the current company as of a chosen key date in a grid, then fills
' each row's sum columns in the background. ReloadForm loads the table through GetKontenlisteV2,
' binds it, and sets column visibility, formats and widths. It then starts bwSums with the table,
' the date and the company number. The worker runs DoAutoCalc and the sums query for each row and
' reports the row's 1-based position with four values; the progress handler writes them back into
' the shared dt on the UI thread. IsBusy locks the reload, print, export, date and archive
' controls from the start of a reload until the worker completes, so a second reload cannot start
' while the worker is still running.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports Base.Enumeration
Imports Base.Extensions
Imports Chronos.Query.Auswertungen

Public Class frmKontenlisteV2
    Inherits ATFormEx
#Region "Properties"
    ''' <summary>
    ''' Holds what RunWorkerAsync hands to DoWork, so the worker reads the table, key date and
    ''' company number from here instead of from form controls on its own thread.
    ''' </summary>
    Private Class bwRunEventArgs
        Private prv_DataTable As DataTable
        Private prv_Date As Date
        Private prv_CompanyNr As Integer

        Public ReadOnly Property myDataTable As DataTable
            Get
                Return prv_DataTable
            End Get
        End Property


        Public ReadOnly Property myDate As Date
            Get
                Return prv_Date
            End Get
        End Property

        Public ReadOnly Property CompanyNr As Integer
            Get
                Return prv_CompanyNr
            End Get
        End Property

        Public Sub New(ByVal dt As DataTable, ByVal d As Date, ByVal CompNr As Integer)
            MyBase.New

            prv_DataTable = dt
            prv_Date = d
            prv_CompanyNr = CompNr
        End Sub
    End Class

    ''' <summary>
    ''' Carries one row's sums as UserState from DoWork to ProgressChanged; the constructor order
    ''' matches columns 0 to 3 of the sums query's first row.
    ''' </summary>
    Private Class bwProgressEventArgs
        Private prv_URL As Decimal
        Private prv_URL_Planned As Decimal
        Private prv_URL_Aliq As Decimal
        Private prv_ZA As Decimal

        Public ReadOnly Property URL As Decimal
            Get
                Return prv_URL
            End Get
        End Property

        Public ReadOnly Property URL_Planned As Decimal
            Get
                Return prv_URL_Planned
            End Get
        End Property

        Public ReadOnly Property URL_Aliq As Decimal
            Get
                Return prv_URL_Aliq
            End Get
        End Property

        Public ReadOnly Property ZA As Decimal
            Get
                Return prv_ZA
            End Get
        End Property

        Public Sub New(ByVal URL As Decimal, ByVal URL_Planned As Decimal, ByVal URL_Aliq As Decimal, ByVal ZA As Decimal)
            MyBase.New

            prv_URL = URL
            prv_URL_Planned = URL_Planned
            prv_URL_Aliq = URL_Aliq
            prv_ZA = ZA
        End Sub
    End Class

    Private prv_IsBusy As Boolean

    ''' <summary>
    ''' Setting True disables the reload, print, export, date and archive controls. ReloadForm sets
    ''' it at its start. It returns to False in RunWorkerCompleted, or in ReloadForm's Finally when
    ''' no worker is running.
    ''' </summary>
    Public Property IsBusy As Boolean
        Get
            Return prv_IsBusy
        End Get
        Set(value As Boolean)
            prv_IsBusy = value

            tscmdRefresh.Enabled = Not value
            tscmdPrint.Enabled = Not value
            miExport.Enabled = Not value
            tsdpDate.Enabled = Not value
            tsckShowArchive.Enabled = Not value

            ' Until the worker is started, the option menu handlers neither change columns nor
            ' save settings.
            ATFormReloading = value
        End Set
    End Property

    ''' <summary>
    ''' Table bound to the grid by the last ReloadForm. The progress handler writes sums into its
    ''' rows by position, which relies on the worker walking this same table in the same order.
    ''' </summary>
    Private dt As DataTable

    Private WithEvents PrinterAsync As New PrintDialogAsync(Me)

#End Region


    ''' <summary>
    ''' Cancels a running worker and pumps messages until it has stopped, so its queued
    ''' ProgressChanged and RunWorkerCompleted calls can run on the UI thread before the form goes
    ''' away.
    ''' </summary>
    Private Sub frmKontenlisteV2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If bwSums.IsBusy Then
            bwSums.CancelAsync()
            Do While bwSums.IsBusy
                Application.DoEvents()
            Loop
        End If
    End Sub

#Region "Form Handler"
    Private Sub frmKontenlisteV2_Load(sender As Object, e As EventArgs) Handles Me.Load
        BackColor = Base.ColorTable.Background.Form_Light

        tsHead.BackColor = Base.ColorTable.Background.Form_Light
        tsTools.Renderer = New Base.ToolstripW10Renderer
        ssStatus.BackColor = Base.ColorTable.Background.Form_Light

        ' Restores the column options from the user's settings; the CheckedChanged handlers below
        ' write back to these same settings.
        miShowVacAliq.Checked = CurrentUser.Settings.Reports.Kontenliste.ShowVacAliq
        miShowSignatureCol.Checked = CurrentUser.Settings.Reports.Kontenliste.ShowSignatureCol
        miShowVacTotal.Checked = CurrentUser.Settings.Reports.Kontenliste.ShowVacTotal
        miShowVacPlanned.Checked = CurrentUser.Settings.Reports.Kontenliste.ShowVacPlanned
        miShowNeuerUrlaub.Checked = CurrentUser.Settings.Reports.Kontenliste.ShowNewVacCol

        CompanyIDLabel = tslblFirmaID

        tsdpDate.Selector.SelectedDate = tsdpDate.Selector.SelectedDate

        ' Dates after today cannot be chosen as the key date.
        tsdpDate.Selector.MaxDate = Now.Date
    End Sub

    Private Sub frmKontenlisteV2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Paints the form first, because ReloadForm runs its query synchronously under the wait
        ' cursor.
        Refresh()
        ReloadForm()
    End Sub
#End Region

#Region "Listeneinträge anzeigen"
    Private Sub ReloadForm()
        Using New Base.WaitCursor
            ' Besides locking the controls, this sets ATFormReloading, so the option handlers
            ' ignore any CheckedChanged raised while the grid is rebuilt.
            IsBusy = True

            Try
            Using New RememberDGRow(dgKontenliste)
                With dgKontenliste
                    dt = GetKontenlisteV2(CompanyId, tsdpDate.Selector.SelectedDate, tsckShowArchive.Checked)
                    ' Column 4 values on or before the key date are moved forward by exactly one
                    ' year. A value three months before the key date ends up nine months after it,
                    ' while one two years earlier still ends up a year before it.
                    For Each row As DataRow In dt.Rows
                        If CDate(row.Item(4)).Date <= tsdpDate.Selector.SelectedDate Then
                            row.Item(4) = CDate(row.Item(4)).AddYears(1)
                        End If
                    Next
                    .DataSource = dt

                    ' Planned and total vacation columns appear only when the key date is today,
                    ' and then only if their menu option is checked.
                    Dim Geplant As Boolean = tsdpDate.Selector.SelectedDate = Now.Date

                    .Columns(7).Visible = If(Not miShowVacPlanned.Checked, False, Geplant)   'geplante Urlaub
                    .Columns(8).Visible = If(Not miShowVacTotal.Checked, False, Geplant)  'total Urlaub
                    tsSplitInformation.Visible = Geplant
                    tslblInformation.Visible = Geplant


                    ' With the signature column shown, each row becomes half again as tall, e.g.
                    ' 22 px becomes 33 px.
                    .Columns(11).Visible = miShowSignatureCol.Checked
                    If miShowSignatureCol.Checked Then
                        For Each row As DataGridViewRow In dgKontenliste.Rows
                            row.Height = row.Height * 1.5
                        Next
                    End If

                    miShowVacAliq.Available = False   'irgendwann könnte es ein Mandantenspezifische Parameter werden, ob das Feld 'aliquoten Anspruch anzeigt werden soll
                    tslblInfo.Visible = False


                    'Spalte der für einen Kalendertag geltenden Vollzeiturlaubstages ausblenden
                    .Columns(9).Visible = False
                    .Columns(0).Visible = False

                    .Columns(6).DefaultCellStyle.Format = "F2"
                    .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    .Columns(7).DefaultCellStyle.Format = "F2"
                    .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    .Columns(8).DefaultCellStyle.Format = "F2"
                    .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    .Columns(9).DefaultCellStyle.Format = "F2"
                    .Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    .Columns(10).DefaultCellStyle.Format = "F2"
                    .Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    ' Each column gets the wider of two measurements. The first covers all cells
                    ' including the header, taken with sorting switched off. The second covers the
                    ' displayed cells without the header, taken after the sort mode is restored.
                    For Each col As DataGridViewColumn In dgKontenliste.Columns
                        Dim SortMode As DataGridViewColumnSortMode = col.SortMode
                        Dim mHeaderWidth As Integer = 0
                        col.SortMode = DataGridViewColumnSortMode.NotSortable

                        dgKontenliste.AutoResizeColumn(col.Index, DataGridViewAutoSizeColumnMode.AllCells)
                        mHeaderWidth = col.Width

                        col.SortMode = SortMode
                        dgKontenliste.AutoResizeColumn(col.Index, DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader)
                        col.Width = Math.Max(col.Width, mHeaderWidth)
                    Next
                End With
            End Using

            ' One progress step per row; ProgressChanged calls PerformStep once for each reported
            ' row.
            pbBW.Value = 0
            pbBW.Maximum = dt.Rows.Count
            pbBW.Visible = True
            ' The key date and company are captured now, so changing the date control later does
            ' not affect a running calculation.
            bwSums.RunWorkerAsync(New bwRunEventArgs(dt, tsdpDate.Selector.SelectedDate, CompanyId))
            ' Option changes take effect again while the sums are still being computed, even
            ' though IsBusy stays True.
            ATFormReloading = False
            tscmdBWStop.Visible = True

            Finally
            ' If anything above threw before the worker started, the controls are unlocked here;
            ' otherwise RunWorkerCompleted does it.
            If Not bwSums.IsBusy Then
                IsBusy = False
            End If
            End Try
        End Using
    End Sub
#End Region

#Region "Date"
    Private Sub tsdpDate_DateChanged(sender As Object, e As EventArgs) Handles tsdpDate.DateChanged
        tsdpDate.HideDropDown() 'Fehlerabfang, sonst öffnet er nochmals den Kalender
        ReloadForm()
    End Sub
#End Region

#Region "Toolstrip"
#Region "Aktualisieren"
    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    ''' <summary>
    ''' Only requests cancellation; DoWork checks CancellationPending before each row, so the row in
    ''' progress is finished first.
    ''' </summary>
    Private Sub tscmdBWStop_Click(sender As Object, e As EventArgs) Handles tscmdBWStop.Click
        bwSums.CancelAsync()
    End Sub
#End Region

#Region "Drucken"
    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' Stays disabled until PrintDialogClosed re-enables it, which keeps a second dialog from
        ' opening meanwhile.
        tscmdPrint.Enabled = False
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

#Region "Print"
    Private gpReport As GridPrinter
    Private PrintFont As New Font("Verdana", 8) 'If you want to change the print font can be done here
    Private pCellPadding As New SizeF(8, 4)
    Private PageNumber As Integer
    ''' <summary>
    ''' False until the first page of a print job has created gpReport for that job.
    ''' </summary>
    Private IsPrintCalced As Boolean = False

#Region "PrintDialogAsync"
    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub

    ''' <summary>
    ''' Reset for each print job, so its first PrintPage builds a new GridPrinter and page numbers
    ''' start at 1.
    ''' </summary>
    Private Sub PrinterAsync_BeginPrint(sender As Object, e As PrintEventArgs) Handles PrinterAsync.BeginPrint
        IsPrintCalced = False
        PageNumber = 0
    End Sub

    Private Sub PrinterAsync_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrinterAsync.PrintPage
        'Print-Info's 
        If Not IsPrintCalced Then
            IsPrintCalced = True
            ' Built from the first page's Graphics and reused for the remaining pages; the header
            ' shows the key date and company number.
            gpReport = New GridPrinter(dgKontenliste, e.Graphics, PrintFont)
            With gpReport
                .HeaderTextCenter = "Kontenliste" & Environment.NewLine & "Stichtag: " & tsdpDate.Selector.SelectedDate.ToShortDateString
                .HeaderTextRight = "BetriebsNr: " & CompanyId
            End With
        End If

        PageNumber += 1

        Dim rMargin As RectangleF = e.MarginBounds
        Dim pHeader As PointF
        With rMargin
            pHeader = New PointF(.Left, .Top)
        End With

        gpReport.PrintHeaderAndFooter(rMargin, pHeader, e, PageNumber)
        gpReport.AutoScaleToPage(rMargin, pHeader, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)
        ' Header and footer are drawn on every page, but the grid only while GridPrinter reports
        ' that it has not finished.
        If gpReport.PrintFinished = False Then
            gpReport.PrintGrid(pHeader, rMargin, e)
            If e.HasMorePages = True Then
                Return
            End If
        End If
    End Sub
#End Region
#End Region
#End Region
#End Region

#Region "Background-Worker"
    ''' <summary>
    ''' Runs on a worker thread. For each row it runs DoAutoCalc with the row's column 0 value and
    ''' the company, reads that row's sums for the key date, and reports them. The progress value is
    ''' the row's 1-based position, not a percentage; 0 is only sent on cancellation, with zero
    ''' sums.
    ''' </summary>
    Private Sub bwSums_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwSums.DoWork
        Dim args As bwRunEventArgs = e.Argument
        Dim i As Integer = 1

        For Each dr As DataRow In args.myDataTable.Rows
            ' Checked before each row; after a cancel the remaining rows keep the values the list
            ' query delivered.
            If bwSums.CancellationPending Then
                bwSums.ReportProgress(0, New bwProgressEventArgs(0, 0, 0, 0))
                e.Cancel = True
                Exit For
            Else
                Vacation.Vacation.DoAutoCalc(CInt(dr.Item(0)), args.CompanyNr)

                Dim dt As DataTable = GetKontenlisteV2_Sums(CInt(dr.Item(0)), args.myDate)
                ' Only the first row of the sums result is read, columns 0 to 3 in the order URL,
                ' URL_Planned, URL_Aliq, ZA.
                Dim EventArg As New bwProgressEventArgs(CDec(dt.Rows(0)(0)), CDec(dt.Rows(0)(1)), CDec(dt.Rows(0)(2)), CDec(dt.Rows(0)(3)))

                bwSums.ReportProgress(i, EventArg)
            End If
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' Runs on the UI thread and writes one row's sums into dt at ProgressPercentage - 1; for
    ''' example, the third row, reported as 3, goes to dt.Rows(2). A value of 0 is skipped, so the
    ''' cancel report changes nothing.
    ''' </summary>
    Private Sub bwSums_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwSums.ProgressChanged
        Dim currentValue As Integer = e.ProgressPercentage

        Try
            If currentValue > 0 Then
                Dim EventArg As bwProgressEventArgs = e.UserState

                'ans Datagridview übergeben
                dt.Rows(currentValue - 1)(6) = Vacation.Vacation.ToRoundedValue(EventArg.URL, CompanyId) 'URL
                dt.Rows(currentValue - 1)(7) = Vacation.Vacation.ToRoundedValue(EventArg.URL_Planned, CompanyId) 'URL_Planned
                ' The subtraction happens before rounding, e.g. URL 25 and URL_Planned 5 give 20.
                dt.Rows(currentValue - 1)(8) = Vacation.Vacation.ToRoundedValue(EventArg.URL - EventArg.URL_Planned, CompanyId) 'URL_Total
                dt.Rows(currentValue - 1)(9) = Vacation.Vacation.ToRoundedValue(EventArg.URL_Aliq, CompanyId) 'URL_Aliq
                ' ZA is stored unrounded, unlike the four vacation values.
                dt.Rows(currentValue - 1)(10) = EventArg.ZA 'Zeitausgleich

                dgKontenliste.AutoResizeColumns()
                pbBW.PerformStep()
            End If
        Catch ex As Exception
            ' If reading the state or writing any value fails, all five sum columns of that row
            ' are set to DBNull.
            dt.Rows(currentValue - 1)(6) = DBNull.Value 'URL
            dt.Rows(currentValue - 1)(7) = DBNull.Value 'URL_Planned
            dt.Rows(currentValue - 1)(8) = DBNull.Value 'URL_Total
            dt.Rows(currentValue - 1)(9) = DBNull.Value 'URL_Aliq
            dt.Rows(currentValue - 1)(10) = DBNull.Value 'Zeitausgleich
        End Try
    End Sub

    ''' <summary>
    ''' Also runs after a cancel or an error. The listed sum columns are refit to their displayed
    ''' cells but never made narrower than they already are, and then the controls are unlocked.
    ''' </summary>
    Private Sub bwSums_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwSums.RunWorkerCompleted
        For Each col As DataGridViewColumn In dgKontenliste.Columns
            Select Case col.Index
                Case enGetKontenlisteV2.SumUrlaub, enGetKontenlisteV2.SumUrl_Planned, enGetKontenlisteV2.SumUrl_Aliq, enGetKontenlisteV2.SumZeitausgleich
                    Dim ActWidth As Integer = col.Width
                    dgKontenliste.AutoResizeColumn(col.Index, DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader)
                    col.Width = Math.Max(col.Width, ActWidth)
            End Select
        Next

        pbBW.Visible = False
        tscmdBWStop.Visible = False
        IsBusy = False

        ' Exceptions thrown inside DoWork arrive here rather than at RunWorkerAsync, and are shown
        ' to the user.
        If e.Error IsNot Nothing Then
            Base.ShowMessage.ShowMessage.Exception(e.Error, "Fehler beim Berechnen der Summen.")
        End If
    End Sub
#End Region

#Region "Datagrid"
    Private Sub dgKontenliste_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgKontenliste.CellContentClick

    End Sub

    Private Sub dgKontenliste_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgKontenliste.CellFormatting
        Select Case e.ColumnIndex
            Case enGetKontenlisteV2.SumUrlaub, enGetKontenlisteV2.SumUrl_Planned, enGetKontenlisteV2.SumUrl_Total, enGetKontenlisteV2.SumUrl_Aliq, enGetKontenlisteV2.SumZeitausgleich
                ' Negative values in the sum columns are drawn red; others use the normal control
                ' text color.
                dgKontenliste.Item(e.ColumnIndex, e.RowIndex).Style.ForeColor = If(e.Value.ToString().ToDouble < 0.0, Color.Red, SystemColors.ControlText)
        End Select
    End Sub
#End Region

#Region "Options"
    Private Sub miShowVacTotal_Click(sender As Object, e As EventArgs) Handles miShowVacTotal.Click
    End Sub

    Private Sub miShowVacTotal_CheckedChanged(sender As Object, e As EventArgs) Handles miShowVacTotal.CheckedChanged
        ' Outside a reload, this shows or hides column 8 and saves the choice to the user's
        ' settings; during a reload only the checkmark changes. The handlers below follow the same
        ' pattern.
        If Not ATFormReloading Then
            dgKontenliste.Columns(8).Visible = miShowVacTotal.Checked
            CurrentUser.Settings.Reports.Kontenliste.ShowVacTotal = miShowVacTotal.Checked
        End If
    End Sub

    Private Sub miShowVacPlanned_Click(sender As Object, e As EventArgs) Handles miShowVacPlanned.Click

    End Sub

    Private Sub miShowVacPlanned_CheckedChanged(sender As Object, e As EventArgs) Handles miShowVacPlanned.CheckedChanged
        If Not ATFormReloading Then
            dgKontenliste.Columns(7).Visible = miShowVacPlanned.Checked
            CurrentUser.Settings.Reports.Kontenliste.ShowVacPlanned = miShowVacPlanned.Checked
        End If
    End Sub

    Private Sub miShowVacAliq_Click(sender As Object, e As EventArgs) Handles miShowVacAliq.Click

    End Sub

    Private Sub miShowVacAliq_CheckedChanged(sender As Object, e As EventArgs) Handles miShowVacAliq.CheckedChanged
        If Not ATFormReloading Then
            dgKontenliste.Columns(9).Visible = miShowVacAliq.Checked
            CurrentUser.Settings.Reports.Kontenliste.ShowVacAliq = miShowVacAliq.Checked
        End If
    End Sub

    Private Sub miShowSignatureCol_Click(sender As Object, e As EventArgs) Handles miShowSignatureCol.Click

    End Sub

    Private Sub miShowSignatureCol_CheckedChanged(sender As Object, e As EventArgs) Handles miShowSignatureCol.CheckedChanged
        If Not ATFormReloading Then
            dgKontenliste.Columns(11).Visible = miShowSignatureCol.Checked
            CurrentUser.Settings.Reports.Kontenliste.ShowSignatureCol = miShowSignatureCol.Checked

            ' Checking grows rows by half, as ReloadForm does; unchecking lets the grid recompute
            ' row heights instead of shrinking them back.
            If miShowSignatureCol.Checked Then
                For Each row As DataGridViewRow In dgKontenliste.Rows
                    row.Height = row.Height * 1.5
                Next
            Else
                dgKontenliste.AutoResizeRows()
            End If
        End If
    End Sub

    Private Sub miShowNeuerUrlaub_Click(sender As Object, e As EventArgs) Handles miShowNeuerUrlaub.Click
    End Sub

    Private Sub miShowNeuerUrlaub_CheckedChanged(sender As Object, e As EventArgs) Handles miShowNeuerUrlaub.CheckedChanged
        If Not ATFormReloading Then
            ' Column 4 holds the dates that ReloadForm moves forward by a year.
            dgKontenliste.Columns(4).Visible = miShowNeuerUrlaub.Checked
            CurrentUser.Settings.Reports.Kontenliste.ShowNewVacCol = miShowNeuerUrlaub.Checked
        End If
    End Sub
#End Region

#Region "Export"
    ''' <summary>
    ''' The Export menu stays disabled while the save dialog and the CSV write run. It is re-enabled
    ''' in Finally even when writing fails.
    ''' </summary>
    Private Sub miExportCSV_Click(sender As Object, e As EventArgs) Handles miExportCSV.Click
        Try
            miExport.Enabled = False
            Using sfd As New SaveFileDialog
                sfd.DefaultExt = ".csv"
                If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                    dgKontenliste.ExportToCSV(sfd.FileName)
                End If
            End Using
        Catch ex As Exception
            Base.ShowMessage.ShowMessage.Exception(ex, "Fehler beim Erstellen der CSV Datei.")
        Finally
            miExport.Enabled = True
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The image follows the new checked state, and ReloadForm passes that state to the list query.
    ''' The box stays disabled until IsBusy is cleared once the reload and its worker have finished.
    ''' </summary>
    Private Sub tsckShowArchive_Click(sender As Object, e As EventArgs) Handles tsckShowArchive.Click
        Using New Base.WaitCursor

            tsckShowArchive.Enabled = False

            If tsckShowArchive.Checked Then
                tsckShowArchive.Image = My.Resources.CheckedTrue
            Else
                tsckShowArchive.Image = My.Resources.CheckedFalse
            End If

            ReloadForm()

        End Using
    End Sub
End Class
