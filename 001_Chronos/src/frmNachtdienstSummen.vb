' Loads night-shift totals for one company and the calendar month picked in the toolbar, shows
' them in a grid, and prints the grid page by page. ReloadForm is the single loading path, called
' from Shown, refresh, the month back and forward buttons and the month picker. When the query
' returns no rows, it binds a one-row notice table in place of the data. SetNulls rewrites the
' loaded table in place, both before binding and when the show-zeros toggle is clicked. Printing
' keeps its state in form fields that BeginPrint resets for each job.
Imports System.Data
Imports Base
Imports Base.Extensions
Public Class frmNachtdienstSummen
    Public Property IsBusy() As Boolean
        Get
            Return prv_IsBusy
        End Get
        Set(ByVal value As Boolean)
            prv_IsBusy = value
            ' Mirrored into ATFormReloading so dsMonth_DateChanged ignores date changes made while
            ' a load is running.
            ATFormReloading = value
            tscmdRefresh.Enabled = Not value
            ' Print stays disabled while the dialog is open, even after loading finishes.
            tscmdPrint.Enabled = Not value AndAlso Not prv_IsPrintDialogOpen
            tsdpMonth.Enabled = Not value
            cmdKWBack.Enabled = Not value
            cmdKWForward.Enabled = Not value
        End Set
    End Property
    Private prv_IsBusy As Boolean
    Private prv_IsPrintDialogOpen As Boolean
    Private dt As DataTable
    Private dtNoData As DataTable
    Private Sub frmNachtdienstSummen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = ColorTable.Background.Form_Light
        tsHead.BackColor = ColorTable.Background.Form_Light

        Me.CompanyIDLabel = tslblFirmaID
        ' A single "Hinweis" column with one message row, bound instead of the data when the month
        ' is empty.
        Me.dtNoData = New DataTable
        Me.dtNoData.Columns.Add("Hinweis")
        Me.dtNoData.Rows.Add("Keine Daten in diesem Monat vorhanden.")
        tsdpMonth.Selector.SelectedDate = Now.ToStartOfMonth()
    End Sub

    Private Sub frmNachtdienstSummen_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Refresh()
        Call ReloadForm()
    End Sub
    Private Sub ReloadForm()
        Using New WaitCursor
            Me.IsBusy = True
            Try
            With Me.dgDaten
                ' The range runs from the first to the last day of the selected month, so any date
                ' in March queries all of March.
                Me.dt = Chronos.Query.Auswertungen.mdlQuery_Auswertungen.GetNachtdienstBetweenDates(Me.CompanyId, tsdpMonth.Selector.SelectedDate.ToStartOfMonth, tsdpMonth.Selector.SelectedDate.ToEndOfMonth)
                If Me.dt.HasRows Then
                    Using New RememberDGRow(Me.dgDaten)
                        ' Runs before binding, so the grid's first display already has zeros or
                        ' blanks and repeated rows cleared.
                        Call SetNulls()
                        .DataSource = Me.dt
                        .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End Using
                    ' Column 0 holds the ID that SetNulls uses to group rows, so it is loaded but
                    ' hidden.
                    .Columns(0).Visible = False
                Else
                    .DataSource = Me.dtNoData
                End If
                .AutoResizeColumns()

                ' Sorting is switched off because the blanks SetNulls leaves depend on row order,
                ' and a resorted grid would separate repeated rows from the row that shows their
                ' values.
                For Each column As DataGridViewColumn In Me.dgDaten.Columns
                    column.SortMode = DataGridViewColumnSortMode.NotSortable
                Next
            End With
            Finally
                ' Runs even if the query throws, so the toolbar controls are re-enabled.
                Me.IsBusy = False
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' For IDs 5, 5, 7, the second row gets columns 1 to 5 cleared. Blanking runs after the zero
    ''' handling, so repeated rows stay blank in both modes. Because currentID starts at 0, a first
    ''' row with ID 0 counts as a repeat.
    ''' </summary>
    Private Sub SetNulls()
        Dim currentID As Integer = 0
        For Each row As DataRow In Me.dt.Rows
            If Me.tsckShowNulls.Checked Then
                If IsDBNull(row(3)) Then row(3) = 0
                If IsDBNull(row(4)) Then row(4) = 0
                If IsDBNull(row(5)) Then row(5) = 0
            Else
                If Not IsDBNull(row(3)) AndAlso CDbl(row(3)) = 0 Then row(3) = DBNull.Value
                If Not IsDBNull(row(4)) AndAlso CDbl(row(4)) = 0 Then row(4) = DBNull.Value
                If Not IsDBNull(row(5)) AndAlso CDbl(row(5)) = 0 Then row(5) = DBNull.Value
            End If
            ' Column 0 must hold a boxed Integer; any other type makes DirectCast throw.
            Dim rowID As Integer = DirectCast(row(0), Integer)
            If rowID <> currentID Then
                currentID = rowID
            Else
                row(1) = DBNull.Value
                row(2) = DBNull.Value
                row(3) = DBNull.Value
                row(4) = DBNull.Value
                row(5) = DBNull.Value
            End If
        Next
    End Sub
    Private Sub tsdpDate_DateChanged(sender As Object, e As EventArgs)
        tsdpMonth.HideDropDown()
        Call ReloadForm()
    End Sub
    Private WithEvents PrinterAsync As New PrintDialogAsync(Me)
    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        prv_IsPrintDialogOpen = True
        tscmdPrint.Enabled = False
        PrinterAsync.ShowPrintDialogAsync()
    End Sub
    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        prv_IsPrintDialogOpen = False
        tscmdPrint.Enabled = True
    End Sub
    Private gpReport As GridPrinter
    Private PrintFont As New Font("Verdana", 8)
    Private pCellPadding As New SizeF(8, 4)
    Private PageNumber As Integer
    Private IsPrintCalced As Boolean = False
    Private Sub PrinterAsync_BeginPrint(sender As Object, e As Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        Me.IsPrintCalced = False
        Me.PageNumber = 0
    End Sub
    Private Sub PrinterAsync_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        ' The GridPrinter needs this page's Graphics, so it is built on the first page of each job
        ' and reused to continue on later pages.
        If Not IsPrintCalced Then
            Me.IsPrintCalced = True
            Me.gpReport = New GridPrinter(Me.dgDaten, e.Graphics, PrintFont)
            Me.gpReport.HeaderTextCenter = Me.Text & Environment.NewLine & Me.tsdpMonth.Selector.SelectedDate.ToString("MMMM, yyyy")
            Me.gpReport.HeaderTextRight = "BetriebsNr: " & Me.CompanyId
        End If
        Me.PageNumber += 1
        Dim r As RectangleF = e.MarginBounds
        Dim TopLeft As New PointF(r.Left, r.Top)
        Me.gpReport.PrintHeaderAndFooter(r, TopLeft, e, Me.PageNumber)
        Me.gpReport.AutoScaleToPage(r, TopLeft, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)
        ' PrintGrid sets e.HasMorePages; while it stays True, the print loop calls this handler
        ' again.
        If Not Me.gpReport.PrintFinished Then
            Me.gpReport.PrintGrid(TopLeft, r, e)
            If e.HasMorePages Then Return
        End If
    End Sub
    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        Call ReloadForm()
    End Sub
    Private Sub cmdKWBack_Click(sender As Object, e As EventArgs) Handles cmdKWBack.Click
        ' AddMonths clamps the day, for example 31 March becomes 28 or 29 February. The reload
        ' uses only the month, so the day does not matter.
        tsdpMonth.Selector.SelectedDate = tsdpMonth.Selector.SelectedDate.AddMonths(-1)
        Call Me.ReloadForm()
    End Sub
    Private Sub cmdKWForward_Click(sender As Object, e As EventArgs) Handles cmdKWForward.Click
        tsdpMonth.Selector.SelectedDate = tsdpMonth.Selector.SelectedDate.AddMonths(1)
        Call Me.ReloadForm()
    End Sub
    Private Sub dsMonth_DateChanged(sender As Object, e As EventArgs) Handles tsdpMonth.DateChanged
        ' Skips date changes made while IsBusy is True.
        If Me.ATFormReloading = False Then
            tsdpMonth.HideDropDown()
            Call ReloadForm()
        End If
    End Sub
    Private Sub tsckShowNulls_Click(sender As Object, e As EventArgs) Handles tsckShowNulls.Click
        Using New WaitCursor
            Me.tsckShowNulls.Enabled = False
            ' Edits dt in place, so the bound grid updates without a new query. When the notice
            ' table is bound, dt has no rows and nothing changes.
            Call Me.SetNulls()
            If Me.tsckShowNulls.Checked Then
                Me.tsckShowNulls.Image = My.Resources.CheckedTrue
            Else
                Me.tsckShowNulls.Image = My.Resources.CheckedFalse
            End If
            Me.tsckShowNulls.Enabled = True
        End Using
    End Sub
End Class
