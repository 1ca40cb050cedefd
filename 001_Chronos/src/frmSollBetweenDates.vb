' Shows a grid of per-row values for one company and one calendar month, fetched by
' GetSollBetweenDates, with an option to show empty values as 0 or zeros as blanks, and prints
' that grid. ReloadForm loads and binds the table, guarded by the shared ATFormReloading flag so
' it cannot run twice at once. Nachbearbeiten rewrites column 4 of the bound table in place.
' Printing goes through PrintDialogAsync: BeginPrint resets the print state, then each PrintPage
' call reuses one GridPrinter built on the first page.
Imports Base
Imports Base.Extensions
Imports Chronos.Query.Auswertungen

Public Class frmSollBetweenDates
    ''' <summary>
    ''' Table bound to dgDaten; Nachbearbeiten edits it in place, so it must be loaded by ReloadForm
    ''' before the checkbox is used.
    ''' </summary>
    Private dt As DataTable

#Region "Eigenschaften"

    Private WithEvents PrinterAsync As New PrintDialogAsync(Me)
    Private gpReport As GridPrinter
    Private PrintFont As New Font("Verdana", 8)
    Private pCellPadding As New SizeF(8, 4)
    Private PageNumber As Integer
    Private IsPrintCalced As Boolean = False


#End Region

#Region "Procs"

    Private Sub frmSollBetweenDates_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.BackColor = ColorTable.Background.Form_Light
        tsHead.BackColor = ColorTable.Background.Form_Light
        CompanyIDLabel = tslblFirmaID

        ' Starting on the first of the month keeps month steps and the month-range query aligned.
        tsdpMonth.Selector.SelectedDate = Now.ToStartOfMonth
    End Sub

    Private Sub frmGetSollBetweenDates_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Refresh()
        ' Clears the flag first so this reload is not skipped, whatever its state was before the
        ' form was shown.
        ATFormReloading = False
        ReloadForm()
    End Sub

    ''' <summary>
    ''' Checked turns DBNull in column 4 into 0; unchecked turns 0 into DBNull so the cell shows
    ''' blank. For example, a 0 shows as empty when unchecked and comes back as 0.00 once checked.
    ''' </summary>
    Private Sub Nachbearbeiten()
        For Each DataRow As DataRow In dt.Rows
            If tsckShowNulls.Checked Then
                If IsDBNull(DataRow(4)) Then
                    DataRow(4) = 0
                End If
            Else
                If Not IsDBNull(DataRow(4)) Then
                    If CDbl(DataRow(4)) = 0 Then
                        DataRow(4) = DBNull.Value
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub ReloadForm()
        If ATFormReloading = False Then

            ' The Finally block re-enables every control and clears the flag even if the query
            ' throws, so the form never stays locked.
            Using New WaitCursor
                ATFormReloading = True
                tscmdRefresh.Enabled = False
                tscmdPrint.Enabled = False
                tsdpMonth.Enabled = False
                cmdKWBack.Enabled = False
                cmdKWForward.Enabled = False

                Try
                Using RememberDGRow As New RememberDGRow(dgDaten)
                    With dgDaten
                        ' The range runs from the first to the last day of the selected month,
                        ' whatever day is selected.
                        dt = GetSollBetweenDates(CompanyId, tsdpMonth.Selector.SelectedDate.ToStartOfMonth, tsdpMonth.Selector.SelectedDate.ToEndOfMonth)

                        Dim dSum As Double = 0

                        For Each DataRow As DataRow In dt.Rows
                            If Not IsDBNull(DataRow(4)) Then
                                dSum += CDbl(DataRow(4))
                            End If
                        Next

                        Nachbearbeiten()

                        .DataSource = dt
                        .Columns(0).Visible = False
                        ' Two decimals, so 3.5 is shown as 3.50.
                        .Columns(4).DefaultCellStyle.Format = "F2"
                        .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                        .AutoResizeColumns()
                    End With
                End Using

                Finally
                cmdKWBack.Enabled = True
                cmdKWForward.Enabled = True
                tscmdPrint.Enabled = True
                tscmdRefresh.Enabled = True
                tsdpMonth.Enabled = True
                ATFormReloading = False
                End Try
            End Using
        End If
    End Sub

    Private Sub tsdpMonth_DateChanged(sender As Object, e As EventArgs) Handles tsdpMonth.DateChanged
        tsdpMonth.HideDropDown()
        ReloadForm()
    End Sub

    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' Stays disabled until the dialog closes, so a second dialog cannot be opened meanwhile.
        tscmdPrint.Enabled = False
        PrinterAsync.ShowPrintDialogAsync()
    End Sub


    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub

    Private Sub PrinterAsync_BeginPrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        ' Reset per print job so the next job builds a new GridPrinter and numbers its pages from
        ' 1.
        IsPrintCalced = False
        PageNumber = 0
    End Sub

    Private Sub PrinterAsync_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        If Not IsPrintCalced Then
            IsPrintCalced = True
            ' Built only on the first page with that page's Graphics; later pages reuse it and its
            ' progress through the grid.
            gpReport = New GridPrinter(dgDaten, e.Graphics, PrintFont)
            gpReport.HeaderTextCenter = Me.Text & Environment.NewLine & tsdpMonth.Selector.SelectedDate.ToString("MMMM, yyyy")
            gpReport.HeaderTextRight = "BetriebsNr: " & CompanyId
        End If
        Dim rPrintArea As RectangleF
        Dim pPageTopLeft As PointF

        ' Incremented before the header is drawn, so the first page prints as page 1.
        PageNumber += 1

        rPrintArea = e.MarginBounds()
        pPageTopLeft = New PointF(rPrintArea.Left, rPrintArea.Top)
        gpReport.PrintHeaderAndFooter(rPrintArea, pPageTopLeft, e, PageNumber)
        gpReport.AutoScaleToPage(rPrintArea, pPageTopLeft, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)
        ' Once the grid is done, HasMorePages stays false and the job ends.
        If Not gpReport.PrintFinished Then
            gpReport.PrintGrid(pPageTopLeft, rPrintArea, e)
            If e.HasMorePages Then
                Exit Sub
            End If
        End If
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Sub cmdKWBack_Click(sender As Object, e As EventArgs) Handles cmdKWBack.Click
        ' Moves one month back, e.g. from 1 March to 1 February, then reloads that month.
        tsdpMonth.Selector.SelectedDate = tsdpMonth.Selector.SelectedDate.AddMonths(-1)
        ReloadForm()
    End Sub

    Private Sub cmdKWForward_Click(sender As Object, e As EventArgs) Handles cmdKWForward.Click
        tsdpMonth.Selector.SelectedDate = tsdpMonth.Selector.SelectedDate.AddMonths(1)
        ReloadForm()
    End Sub

    Private Sub dsMonth_DateChanged(sender As Object, e As EventArgs) Handles tsdpMonth.DateChanged
        If ATFormReloading = False Then
            tsdpMonth.HideDropDown()
            ReloadForm()
        End If
    End Sub

    Private Sub tsckShowNulls_Click(sender As Object, e As EventArgs) Handles tsckShowNulls.Click
        Using New WaitCursor
            tsckShowNulls.Enabled = False
            Nachbearbeiten()
            If tsckShowNulls.Checked Then
                tsckShowNulls.Image = My.Resources.CheckedTrue
            Else
                tsckShowNulls.Image = My.Resources.CheckedFalse
            End If
            tsckShowNulls.Enabled = True
        End Using
    End Sub
#End Region

End Class
