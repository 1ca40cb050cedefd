' Shows a per-company list for one month in a grid, with three numeric columns formatted to two
' decimals and negative values drawn in red. It also lets the user move between months, refresh,
' toggle whether empty values show as zero, and print. ReloadForm fetches the rows for the
' selected month and passes them through SetNulls before binding them to the grid. While a reload
' runs, the ATFormReloading flag is set, so the month picker's DateChanged handler does not start
' a second reload. Printing goes through an asynchronous print dialog, where BeginPrint resets the
' state that the PrintPage handler builds on its first call.
Imports Chronos.Query.Auswertungen
Imports Base.Extensions
Imports Base.ColorTable.Background
Imports System.Drawing.Printing

Public Class frmKrankliste
    Private Sub frmKrankliste_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Form_Light
        tsHead.BackColor = Form_Light
        Me.CompanyIDLabel = tslblFirmaID

        ' Starts on the first day of the current month; the first data load waits for Shown.
        tsdpMonth.Selector.SelectedDate = Now.ToStartOfMonth
    End Sub

    Private Sub frmKrankliste_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Paints the form before the blocking load, so the user sees a drawn window instead of a
        ' blank one.
        Me.Refresh()
        ReloadForm()
    End Sub

    Private Sub ReloadForm()
        Using New Base.WaitCursor()
            ' dsMonth_DateChanged reads this flag to ignore date changes while a reload is
            ' running.
            Me.ATFormReloading = True

            ' These controls are disabled so that no second reload or print can start while the
            ' table is being rebuilt.
            tscmdRefresh.Enabled = False
            tscmdPrint.Enabled = False

            tsdpMonth.Enabled = False
            cmdKWBack.Enabled = False
            cmdKWForward.Enabled = False

            Try
            Using RestoreRows As New RememberDGRow(dgDaten)

                With dgDaten
                    ' The query covers the whole selected month, from its first to its last day,
                    ' whatever day is selected; for example, 15 March gives the start and end of
                    ' March.
                    dt = GetKrankliste(CompanyId, tsdpMonth.Selector.SelectedDate.ToStartOfMonth, tsdpMonth.Selector.SelectedDate.ToEndOfMonth)
                    ' The conversion runs before binding, so the grid first shows the table
                    ' already matching the checkbox state.
                    SetNulls()
                    .DataSource = dt

                    .Columns(0).Visible = False

                    ' F2 shows two decimals, so a value of 7.5 appears as 7.50.
                    .Columns(4).DefaultCellStyle.Format = "F2"
                    .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    .Columns(5).DefaultCellStyle.Format = "F2"
                    .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    .Columns(6).DefaultCellStyle.Format = "F2"
                    .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .AutoResizeColumns()

                    ' The DBNull check must come first because DirectCast to Double throws on
                    ' DBNull; cells emptied by SetNulls are left uncoloured.
                    For Each r As DataGridViewRow In dgDaten.Rows
                        If (Not IsDBNull(r.Cells(4).Value)) Then
                            If (DirectCast(r.Cells(4).Value, Double) < 0) Then
                                r.Cells(4).Style.ForeColor = Color.Red
                            End If
                        End If

                        If (Not IsDBNull(r.Cells(5).Value)) Then
                            If (DirectCast(r.Cells(5).Value, Double) < 0) Then
                                r.Cells(5).Style.ForeColor = Color.Red
                            End If
                        End If

                        If (Not IsDBNull(r.Cells(6).Value)) Then
                            If (DirectCast(r.Cells(6).Value, Double) < 0) Then
                                r.Cells(6).Style.ForeColor = Color.Red
                            End If
                        End If
                    Next
                End With
            End Using

            Finally
            ' The controls are re-enabled here, also when the load throws.
            cmdKWBack.Enabled = True
            cmdKWForward.Enabled = True
            ' The print button stays off while the dialog is still open, because
            ' PrinterAsync_PrintDialogClosed turns it back on.
            tscmdPrint.Enabled = Not PrintDialogOpen
            tscmdRefresh.Enabled = True
            tsdpMonth.Enabled = True
            Me.ATFormReloading = False
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Edits dt in place, and the grid shows the change because dt is its data source. When
    ''' checked, DBNull becomes 0; when unchecked, 0 becomes DBNull. After toggling, an original
    ''' empty value and an original zero can no longer be told apart.
    ''' </summary>
    Private Sub SetNulls()
        For Each row As DataRow In dt.Rows
            If tsckShowNulls.Checked = True Then
                If IsDBNull(row(4)) Then
                    row(4) = 0
                End If

                If IsDBNull(row(5)) Then
                    row(5) = 0
                End If

                If IsDBNull(row(6)) Then
                    row(6) = 0
                End If
            Else
                If (Not IsDBNull(row(4))) Then
                    If CDbl(row(4)) = 0 Then
                        row(4) = DBNull.Value
                    End If
                End If

                If (Not IsDBNull(row(5))) Then
                    If CDbl(row(5)) = 0 Then
                        row(5) = DBNull.Value
                    End If
                End If

                If (Not IsDBNull(row(6))) Then
                    If CDbl(row(6)) = 0 Then
                        row(6) = DBNull.Value
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub tsdpDate_DateChanged(sender As Object, e As System.EventArgs)
        tsdpMonth.HideDropDown()
        ReloadForm()
    End Sub

    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        tscmdPrint.Enabled = False
        PrintDialogOpen = True
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below attach to the dialog's events.
    ''' </summary>
    Private WithEvents PrinterAsync As New PrintDialogAsync(Me)

    Private gpReport As GridPrinter
    Private PrintFont As New Font("Verdana", 8)
    Private pCellPadding As New SizeF(8, 4)
    Private PageNumber As Int32
    ''' <summary>
    ''' Ensures the GridPrinter is built once per print job, on the first page, and reused for the
    ''' pages that follow.
    ''' </summary>
    Private IsPrintCalced As Boolean = False
    Private PrintDialogOpen As Boolean = False

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        PrintDialogOpen = False
        tscmdPrint.Enabled = True
    End Sub

    Private Sub PrinterAsync_BeginPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        ' Reset at the start of each job, so a repeated print builds a new GridPrinter from the
        ' current grid and month, with page numbers starting again.
        IsPrintCalced = False
        PageNumber = 0
    End Sub


    Private Sub PrinterAsync_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage

        If IsPrintCalced = False Then
            IsPrintCalced = True

            ' Created here and not earlier because it needs the Graphics object of the page being
            ' printed.
            gpReport = New GridPrinter(dgDaten, e.Graphics, PrintFont)

            gpReport.HeaderTextCenter = Me.Text & Environment.NewLine & tsdpMonth.Selector.SelectedDate.ToString("MMMM, yyyy")
            gpReport.HeaderTextRight = "BetriebsNr: " & CompanyId
        End If

        ' Incremented before use, so the first page is numbered 1.
        PageNumber += 1

        With e
            Dim pageBounds As RectangleF = .MarginBounds

            Dim pagePoint As New PointF(pageBounds.Left, pageBounds.Top)

            gpReport.PrintHeaderAndFooter(pageBounds, pagePoint, e, PageNumber)
            gpReport.AutoScaleToPage(pageBounds, pagePoint, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)

            If gpReport.PrintFinished = False Then
                gpReport.PrintGrid(pagePoint, pageBounds, e)
                If .HasMorePages Then
                    Exit Sub
                End If
            End If

        End With
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Sub cmdKWBack_Click(sender As Object, e As EventArgs) Handles cmdKWBack.Click
        ' Going back one month from the 1st of March gives the 1st of February; the reload then
        ' covers that whole month.
        tsdpMonth.Selector.SelectedDate = tsdpMonth.Selector.SelectedDate.AddMonths(-1)
        ReloadForm()
    End Sub

    Private Sub cmdKWForward_Click(sender As Object, e As EventArgs) Handles cmdKWForward.Click
        tsdpMonth.Selector.SelectedDate = tsdpMonth.Selector.SelectedDate.AddMonths(1)
        ReloadForm()
    End Sub

    Private dt As DataTable

    Private Sub dsMonth_DateChanged(sender As Object, e As EventArgs) Handles tsdpMonth.DateChanged
        ' Skips the reload when the date was changed by code while a reload is already running.
        If ATFormReloading = False Then
            tsdpMonth.HideDropDown()
            ReloadForm()
        End If
    End Sub

    Private Sub tsckShowNulls_Click(sender As Object, e As EventArgs) Handles tsckShowNulls.Click
        Using New Base.WaitCursor()
            ' Disabled while the rows are converted so that a second click cannot run SetNulls at
            ' the same time; the image then shows the new checked state.
            tsckShowNulls.Enabled = False
            SetNulls()
            If tsckShowNulls.Checked = True Then
                tsckShowNulls.Image = My.Resources.CheckedTrue
            Else
                tsckShowNulls.Image = My.Resources.CheckedFalse
            End If

            tsckShowNulls.Enabled = True
        End Using
    End Sub
End Class
