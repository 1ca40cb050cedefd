' Loads a monthly attendance table for the current company, adds a share column giving each row's
' column-4 value as a fraction of the column total, and binds the table to the grid. The month
' picker, the back and forward buttons and refresh all lead to ReloadForm, which disables those
' controls while it runs. The picker's DateChanged handler skips its reload while ATFormReloading
' is True. A toggle rewrites the bound table in place, either filling missing values with zero or
' blanking zero values. Printing runs through an asynchronous print dialog whose events build one
' GridPrinter per print job and draw pages from it.
Imports Base
Imports Base.Extensions
Imports Chronos.Query.Auswertungen

Public Class frmEffektiveAnwesenheit

    Private dt As DataTable
    Private WithEvents PrinterAsync As New PrintDialogAsync(Me)

    Private gpReport As GridPrinter
    Private PrintFont As New Font("Verdana", 8)
    Private pCellPadding As New SizeF(8, 4)
    Private PageNumber As Integer
    Private IsPrintCalced As Boolean = False

    Private Sub frmEffektiveAnwesenheit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        BackColor = ColorTable.Background.Form_Light
        tsHead.BackColor = ColorTable.Background.Form_Light

        CompanyIDLabel = tslblFirmaID
        tsdpMonth.Selector.SelectedDate = Now.ToStartOfMonth

    End Sub

    Private Sub frmEffektiveAnwesenheit_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Refresh()
        ReloadForm()

    End Sub

    ''' <summary>
    ''' Rewrites the bound table in place, so the grid updates without a requery. It expects dt to
    ''' be loaded and to hold the share column that ReloadForm adds. When checked, nulls become 0.
    ''' When unchecked, zeros become nulls. Toggling off and on turns a 0 into a null and back into
    ''' a 0, so nulls and zeros from the query end up the same.
    ''' </summary>
    Private Sub Nachbearbeiten()

        For Each row As DataRow In dt.Rows

            If tsckShowNulls.Checked = True Then

                If IsDBNull(row(4)) Then

                    row(4) = 0
                    row("Anteil %") = 0

                End If

            Else

                If Not IsDBNull(row(4)) Then

                    If CDbl(row(4)) = 0 Then

                        row(4) = DBNull.Value
                        row("Anteil %") = DBNull.Value

                    End If

                End If

            End If

        Next

    End Sub

    Private Sub ReloadForm()

        Using New WaitCursor

            ATFormReloading = True

            tscmdRefresh.Enabled = False
            tscmdPrint.Enabled = False

            tsdpMonth.Enabled = False
            cmdKWBack.Enabled = False
            cmdKWForward.Enabled = False

            Using b As New RememberDGRow(dgDaten)

                With dgDaten

                    ' The query covers the first through the last day of whichever day of the
                    ' month is selected.
                    dt = mdlQuery_Auswertungen.GetEffektiveAnwesenheit(CompanyId, tsdpMonth.Selector.SelectedDate.ToStartOfMonth, tsdpMonth.Selector.SelectedDate.ToEndOfMonth)

                    ' Rows with a null in column 4 are left out of the total.
                    Dim Gesamt As Double = 0

                    For Each row As DataRow In dt.Rows

                        If Not IsDBNull(row(4)) Then

                            Gesamt += CDbl(row(4))

                        End If

                    Next

                    ' The query returns a new table on each reload, so the column is added once
                    ' per table.
                    dt.Columns.Add("Anteil %", GetType(Double))

                    For Each row As DataRow In dt.Rows

                        ' A zero total gives every row a share of 0 instead of dividing by zero.
                        ' For example, values 2, 6 and null give a total of 8 and shares of 0.25,
                        ' 0.75 and 0.
                        If Gesamt = 0 Then

                            row("Anteil %") = 0

                        Else

                            If Not IsDBNull(row(4)) Then

                                row("Anteil %") = CDbl(row(4)) / Gesamt

                            Else

                                row("Anteil %") = 0

                            End If

                        End If

                    Next

                    ' Runs before binding so the grid first shows the current toggle state.
                    Nachbearbeiten()

                    .DataSource = dt
                    .Columns(0).Visible = False

                    .Columns(4).DefaultCellStyle.Format = "F2"
                    .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    ' P2 multiplies by 100, so a share of 0.25 shows as 25.00 %.
                    .Columns("Anteil %").DefaultCellStyle.Format = "P2"
                    .Columns("Anteil %").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    .AutoResizeColumns()

                End With

            End Using

            cmdKWBack.Enabled = True
            cmdKWForward.Enabled = True

            tscmdPrint.Enabled = True
            tscmdRefresh.Enabled = True
            tsdpMonth.Enabled = True

            ATFormReloading = False

        End Using

    End Sub

    Private Sub tsdpDate_DateChanged(sender As Object, e As EventArgs)

        tsdpMonth.HideDropDown()
        ReloadForm()

    End Sub

    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click

        ' The button stays disabled until PrintDialogClosed fires, which keeps a second dialog
        ' from opening.
        tscmdPrint.Enabled = False
        PrinterAsync.ShowPrintDialogAsync()

    End Sub

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed

        tscmdPrint.Enabled = True

    End Sub

    Private Sub PrinterAsync_BeginPrint(sender As Object, e As Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint

        ' Resetting here makes each print job build a new GridPrinter on its first page, from that
        ' page's Graphics and the current grid and month.
        IsPrintCalced = False
        PageNumber = 0

    End Sub

    Private Sub PrinterAsync_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage

        If IsPrintCalced = False Then

            IsPrintCalced = True

            gpReport = New GridPrinter(dgDaten, e.Graphics, PrintFont)

            gpReport.HeaderTextCenter = "Effektive Anwesenheitsliste" & Environment.NewLine & _
                                         tsdpMonth.Selector.SelectedDate.ToString("MMMM, yyyy")
            gpReport.HeaderTextRight = "BetriebsNr: " & CompanyId

        End If

        ' The page count starts at 1 and is passed to the header and footer drawing.
        PageNumber += 1

        Dim marginBounds As RectangleF = e.MarginBounds
        Dim pageOffset As New PointF(marginBounds.Left, marginBounds.Top)

        gpReport.PrintHeaderAndFooter(marginBounds, pageOffset, e, PageNumber)
        gpReport.AutoScaleToPage(marginBounds, pageOffset, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)

        ' Once the grid reports it is finished, a page gets only its header and footer.
        If gpReport.PrintFinished = False Then

            gpReport.PrintGrid(pageOffset, marginBounds, e)

            If e.HasMorePages = True Then
                Return
            End If

        End If

    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click

        ReloadForm()

    End Sub

    Private Sub cmdKWBack_Click(sender As Object, e As EventArgs) Handles cmdKWBack.Click

        ' AddMonths clamps the day to the target month's length, so 31 March moves back to 28 or
        ' 29 February. ReloadForm widens the date to the whole month anyway.
        tsdpMonth.Selector.SelectedDate = tsdpMonth.Selector.SelectedDate.AddMonths(-1)
        ReloadForm()

    End Sub

    Private Sub cmdKWForward_Click(sender As Object, e As EventArgs) Handles cmdKWForward.Click

        tsdpMonth.Selector.SelectedDate = tsdpMonth.Selector.SelectedDate.AddMonths(1)
        ReloadForm()

    End Sub

    Private Sub dsMonth_DateChanged(sender As Object, e As EventArgs) Handles tsdpMonth.DateChanged

        ' Also fires when the date is set in code. The flag blocks the reload only while
        ' ReloadForm is running.
        If ATFormReloading = False Then

            tsdpMonth.HideDropDown()
            ReloadForm()

        End If

    End Sub

    Private Sub tsckShowNulls_Click(sender As Object, e As EventArgs) Handles tsckShowNulls.Click

        Using New WaitCursor

            tsckShowNulls.Enabled = False

            Nachbearbeiten()

            ' The image is set after Nachbearbeiten has used the same Checked state, so the icon
            ' and the table data stay in step.
            If tsckShowNulls.Checked = True Then

                tsckShowNulls.Image = My.Resources.Resources.CheckedTrue

            Else

                tsckShowNulls.Image = My.Resources.Resources.CheckedFalse

            End If

            tsckShowNulls.Enabled = True

        End Using

    End Sub

End Class
