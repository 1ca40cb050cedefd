Imports Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter
Imports Base.ColorTable.Background

''' <summary>
''' Auswertungen › Durchrechnungsperioden: je Mitarbeiter die Durchrechnungsperiode, in die der
''' Stichtag fällt, mit ihren Summen und Wochendurchschnitten (class Durchrechnung).
''' </summary>
Public Class frmDurchrechnungsperioden

    ''' <summary>
    ''' The selector starts at today's date, and ReloadForm reads this date as the reference day.
    ''' </summary>
    Private Sub frmDurchrechnungsperioden_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Form_Light
        tsHead.BackColor = Form_Light
        Me.CompanyIDLabel = tslblFirmaID

        tsdpDate.Selector.SelectedDate = Now.Date
    End Sub

    Private Sub frmDurchrechnungsperioden_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Refresh paints the form before ReloadForm runs the per-employee calculations on the UI
        ' thread.
        Me.Refresh()
        ReloadForm()
    End Sub

    Private Sub ReloadForm()
        ' ATFormReloading blocks a second reload from starting while one is in progress. The
        ' Refresh and Print buttons stay disabled until the table has been rebound.
        If ATFormReloading Then Exit Sub
        Using New Base.WaitCursor()
            Me.ATFormReloading = True
            tscmdRefresh.Enabled = False
            tscmdPrint.Enabled = False

            ' The columns are filled by position in Rows.Add below, so their order and types must
            ' match the argument order there.
            Dim dt As New DataTable
            With dt.Columns
                .Add("ID", GetType(Integer))
                .Add("Mitarbeiter", GetType(String))
                .Add("Funktion", GetType(String))
                .Add("Beginn", GetType(Date))
                .Add("Ende", GetType(Date))
                .Add("Arbeitszeit", GetType(Decimal))
                .Add("Bereitschaft", GetType(Decimal))
                .Add("Nachtdienste", GetType(Integer))
                .Add("Gesamt", GetType(Decimal))
                .Add("Ø Woche", GetType(Decimal))
                .Add("Ø Woche inkl. BD", GetType(Decimal))
            End With

            Dim day As Date = tsdpDate.Selector.SelectedDate
            ' An empty filter keeps every member row, and the sort string orders them by Nachname
            ' and then Vorname. Each member gets one Durchrechnung for the chosen day.
            For Each m As DataRow In GetMemberListDialog(CompanyId).Select("", "Nachname, Vorname")
                Dim dr As New Durchrechnung(CInt(m(enGetMemberListDialog.ID)), day)
                ' Mitarbeiter is built from Nachname, a space and Vorname. The ID column takes the
                ' UserID of the Durchrechnung, not the member row's ID.
                dt.Rows.Add(dr.UserID, m(enGetMemberListDialog.Nachname).ToString & " " & m(enGetMemberListDialog.Vorname).ToString,
                            m(enGetMemberListDialog.FunktionName), dr.Begin, dr.End, dr.TimeSum, dr.BDSum, dr.NDCount, dr.TotalSum,
                            dr.AverageWeeklyHours, dr.AverageWeeklyHoursInclBD)
            Next

            ' The new data source is bound and formatted inside the RememberDGRow scope, which
            ' ends after AutoResizeColumns.
            Using RestoreRows As New RememberDGRow(dgDaten)
                With dgDaten
                    .DataSource = dt
                    ' Column 0 is the ID, which is bound but hidden.
                    .Columns(0).Visible = False
                    ' Columns 5 and up are the numeric ones, from Arbeitszeit to Ø Woche inkl. BD,
                    ' so they are right-aligned. Only the Decimal columns get F2; for example 38.5
                    ' shows as 38.50, while Nachtdienste stays an integer.
                    For i As Integer = 5 To dt.Columns.Count - 1
                        .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        If dt.Columns(i).DataType Is GetType(Decimal) Then .Columns(i).DefaultCellStyle.Format = "F2"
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

    Private Sub tsdpDate_DateChanged(sender As Object, e As EventArgs) Handles tsdpDate.DateChanged
        tsdpDate.HideDropDown()
        ReloadForm()
    End Sub

#Region "Drucken"
    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' The button stays disabled while the dialog is open, and PrintDialogClosed enables it
        ' again.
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
        ' Each print job starts over, so a new GridPrinter is built for that job and page numbers
        ' start again at 1.
        IsPrintCalced = False
        PageNumber = 0
    End Sub

    Private Sub PrinterAsync_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        ' The GridPrinter is created on the first page because it needs e.Graphics, which is only
        ' available here. Later pages of the same job reuse it.
        If Not IsPrintCalced Then
            IsPrintCalced = True
            gpReport = New GridPrinter(dgDaten, e.Graphics, PrintFont)
            gpReport.HeaderTextCenter = Me.Text & Environment.NewLine & "Stichtag: " & tsdpDate.Selector.SelectedDate.ToShortDateString
            gpReport.HeaderTextRight = "BetriebsNr: " & CompanyId
        End If

        PageNumber += 1
        Dim pageBounds As RectangleF = e.MarginBounds
        Dim pagePoint As New PointF(pageBounds.Left, pageBounds.Top)

        gpReport.PrintHeaderAndFooter(pageBounds, pagePoint, e, PageNumber)
        gpReport.AutoScaleToPage(pageBounds, pagePoint, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)
        ' Header and footer go on every page, but grid rows are printed only until the GridPrinter
        ' reports that it is finished.
        If Not gpReport.PrintFinished Then
            gpReport.PrintGrid(pagePoint, pageBounds, e)
        End If
    End Sub
#End Region

End Class
