' Builds a night-duty list form that shows, per company and day, which people are planned and
' which days count as night-duty days, and prints it as a grid. On each reload, the old
' NachtdienstData objects are disposed and new ones are built for the selected companies and date
' window. Each one loads its own schedule, duty rows and optional planner notes. ResetDatatable
' then walks every day of each window into the shared dtTemp table bound to dgData. The flags
' bDoNotReload and ATFormReloading (set through IsBusy) keep date, company and option events from
' starting overlapping reloads.
Imports System.Drawing.Printing

Imports Base
Imports DRATEREX
Imports System.ComponentModel
Imports Chronos.Query.Nachtdienst
Imports Chronos.Query.Dienstplan
Imports Chronos.Query.Firma.mdlQuery_Firma
Imports Base.Extensions.DatatableExtension
Imports Base.Extensions.DateTimeExtensions

Public Class frmNachtdienstListe
    Inherits ATFormEx

#Region "Class-Level Declarations"

    ''' <summary>
    ''' Holds one company's data for one date window, loaded once in the constructor and read-only
    ''' afterwards; ReloadForm owns each instance and disposes it before the next reload.
    ''' </summary>
    Private Class NachtdienstData
        Implements IDisposable

        Public ReadOnly Property CompanyID As Integer
            Get
                Return prv_CompanyID
            End Get
        End Property
        Private prv_CompanyID As Integer

        Public ReadOnly Property Beginn As Date
            Get
                Return prv_Beginn
            End Get
        End Property
        Private prv_Beginn As Date

        Public ReadOnly Property Ende As Date
            Get
                Return prv_Ende
            End Get
        End Property
        Private prv_Ende As Date

        Public ReadOnly Property Tage As frmNachtdienst
            Get
                Return prv_Tage
            End Get
        End Property
        Private prv_Tage As frmNachtdienst

        Public ReadOnly Property Dienste As DataTable
            Get
                Return prv_Dienste
            End Get
        End Property
        Private prv_Dienste As DataTable

        Public ReadOnly Property Notes As DataTable
            Get
                Return prv_Notes
            End Get
        End Property
        Private prv_Notes As DataTable

        Public Sub New(ByVal companyID As Integer,
                       ByVal beginn As Date,
                       ByVal ende As Date,
                       ByVal showBD As Boolean,
                       ByVal showNotes As Boolean)

            prv_CompanyID = companyID
            prv_Beginn = beginn
            prv_Ende = ende

            prv_Tage = New frmNachtdienst(Me.CompanyID)
            ' Rows are read by position in ResetDatatable: column 5 is compared to the day as a
            ' date, columns 3 and 2 form the name text, and column 4 is the planning text.
            prv_Dienste = GetNachtdienst_Dienste_WithNames(companyID, beginn, ende)


            ' When BD is hidden, rows whose Planung value is 'BD' are deleted, and AcceptChanges
            ' removes them from Rows so ResetDatatable never reads a deleted row.
            If showBD = False Then
                For Each rBd As DataRow In prv_Dienste.Select(enGetNachtdienst_Dienste_WithNames.Planung.ToString & "='BD'")
                    rBd.Delete()
                Next
                prv_Dienste.AcceptChanges()
            End If


            If showNotes = True Then
                prv_Notes = GetPlannerNotes(companyID, beginn, ende)
            Else
                ' An empty table keeps the note loop in ResetDatatable safe: with showNotes off it
                ' simply matches nothing.
                prv_Notes = New DataTable
            End If
        End Sub

#Region "IDisposable Support"
        Private disposedValue As Boolean ' So ermitteln Sie überflüssige Aufrufe

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' Guards against a second Dispose call touching Tage and Dienste after they were set
            ' to Nothing.
            If Not Me.disposedValue Then
                If disposing Then
                    Tage.Dispose()
                    Dienste.Dispose()
                End If

                prv_Tage = Nothing
                prv_Dienste = Nothing
            End If
            Me.disposedValue = True
        End Sub

        ' Dieser Code wird von Visual Basic hinzugefügt, um das Dispose-Muster richtig zu implementieren.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Ändern Sie diesen Code nicht. Fügen Sie den Bereinigungscode oben in Dispose(disposing As Boolean) ein.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#End Region

    End Class


    ''' <summary>
    ''' Result table bound to dgData; it is created once in Load and refilled by ResetDatatable on
    ''' every reload.
    ''' </summary>
    Dim dtTemp As DataTable
    Dim dtCompanies As DataTable

    ''' <summary>
    ''' Member order matches the column order created in Load, so ResetDatatable can write Item(0)
    ''' to Item(6) by index.
    ''' </summary>
    Public Enum endtTemp
        CompanyID
        KW
        Tag
        Datum
        Mitarbeiter
        Planung
        Kommentar
    End Enum

    ''' <summary>
    ''' While True, ReloadForm returns at once, so several date changes can be applied with a single
    ''' reload afterwards.
    ''' </summary>
    Dim bDoNotReload As Boolean = False

    Dim Nachtdienste As New List(Of NachtdienstData)

#End Region

#Region "----- Form handling -----"

#Region "Eigenschaften"

    ''' <summary>
    ''' Besides the flag, setting this also sets ATFormReloading, which makes ReloadForm and the
    ''' option handlers ignore events, and it disables Refresh and Print while work runs.
    ''' </summary>
    Property IsBusy As Boolean
        Get
            Return prv_IsBusy
        End Get
        Set(value As Boolean)
            prv_IsBusy = value
            ATFormReloading = value

            tscmdRefresh.Enabled = Not value
            tscmdPrint.Enabled = Not value

        End Set
    End Property
    Dim prv_IsBusy As Boolean

#End Region

#Region "Form: Load, Show"

    Private Sub frmNachtdienstListe_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = ColorTable.Background.Form_Light
        tsHead.BackColor = ColorTable.Background.Form_Light
        tsTools.Renderer = New ToolstripW10Renderer

        'Set COmpanyID-Label pointer
        CompanyIDLabel = tslblFirmaID

        dtTemp = New DataTable
        With dtTemp
            .Columns.Add(endtTemp.CompanyID.ToString, GetType(Integer))
            .Columns.Add(endtTemp.KW.ToString, GetType(Integer))
            .Columns.Add(endtTemp.Tag.ToString, GetType(String))
            .Columns.Add(endtTemp.Datum.ToString, GetType(Date))
            .Columns.Add(endtTemp.Mitarbeiter.ToString, GetType(String))
            .Columns.Add(endtTemp.Planung.ToString, GetType(String))
            .Columns.Add(endtTemp.Kommentar.ToString, GetType(String))
        End With

        'Set the initial time window
        bDoNotReload = True
        ' Default window is the current calendar year: the first of January plus one year minus
        ' one day gives the thirty-first of December.
        tsdpsDate.Selector.Start = DateSerial(Now.Year, 1, 1)
        tsdpsDate.Selector.End = tsdpsDate.Selector.Start.AddYears(1).AddDays(-1)
        bDoNotReload = False

        'Set the optional menu states
        mickShowBD.Checked = CurrentUser.Settings.Reports.Nachtdienstliste.ShowBD
        ' Setting Checked here raises CheckedChanged, which writes the value back to the settings
        ' and calls ReloadForm unless ATFormReloading is set.
        mickShowNotes.Checked = CurrentUser.Settings.Reports.Nachtdienstliste.ShowNotes


        If Edition.CheckSilent(SoftwareEdition.Enterprise) = True Then
            dtCompanies = GetMyCompanies(UserID, CompanyId)

            ' Company toggle buttons appear only when the user has more than one company;
            ' otherwise the strip is hidden and a single company is shown.
            If dtCompanies.HasRows = True AndAlso dtCompanies.Rows.Count > 1 Then
                For Each rowCompany As DataRow In dtCompanies.Rows
                    Dim tsb As New ToolStripButton With {.CheckOnClick = True,
                                            .Tag = DirectCast(rowCompany.Item(0), Integer),
                                            .Text = rowCompany.Item(2).ToString,
                                            .Image = My.Resources.Resources.CheckedFalse}

                    ' The CheckedChanged handler is attached before Checked is set below, so the
                    ' pre-checked button for the current company also gets the checked image.
                    AddHandler tsb.Click, AddressOf tsCompanyButtons_Click
                    AddHandler tsb.CheckedChanged, AddressOf tsCompanyButtons_CheckedChanged

                    If DirectCast(rowCompany.Item(0), Integer) = CompanyId Then
                        tsb.Checked = True
                    End If

                    tsCompanies.Items.Add(tsb)
                Next

            Else
                tsCompanies.Visible = False
            End If
        End If
    End Sub

    Private Sub tsCompanyButtons_Click(sender As Object, e As EventArgs)
        ' CheckOnClick has already flipped the button, so the reload picks up the new selection.
        ReloadForm()
    End Sub


    Private Sub tsCompanyButtons_CheckedChanged(sender As Object, e As EventArgs)
        If TypeOf sender Is ToolStripButton Then
            Dim tsb As ToolStripButton = CType(sender, ToolStripButton)
            If tsb.Checked = True Then
                tsb.Image = My.Resources.Resources.CheckedTrue
            Else
                tsb.Image = My.Resources.Resources.CheckedFalse
            End If
        End If
    End Sub

    Private Sub frmNachtdienstListe_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Refresh()

        ' Cleared so the guard in ReloadForm does not skip the first load.
        ATFormReloading = False
        Call ReloadForm()
    End Sub

#End Region

    Private Sub ReloadForm()
        If bDoNotReload = True Then Exit Sub
        If ATFormReloading = True Then Exit Sub

        Using New WaitCursor 'Um den Füllvorgang zu beschleunigen

            ' Marks the form busy so option and date events raised during the rebuild do not start
            ' nested reloads.
            IsBusy = True

            'Set Nachtdienste
            For Each found As NachtdienstData In Nachtdienste
                found.Dispose()
            Next
            ' Old data objects are disposed and cleared first, so the list only ever holds the
            ' current selection.
            Nachtdienste.Clear()

            If Edition.CheckSilent(SoftwareEdition.Enterprise) = True AndAlso Not dtCompanies Is Nothing AndAlso dtCompanies.Rows.Count > 1 Then
                ' Iterates in dtCompanies order and adds one data object per checked button; with
                ' no button checked the list stays empty and the grid ends up with no rows.
                For Each rowCompany As DataRow In dtCompanies.Rows

                    Dim ComID As Integer = DirectCast(rowCompany.Item(0), Integer)

                    For Each tsb As ToolStripButton In tsCompanies.Items
                        Dim found As Integer = DirectCast(tsb.Tag, Integer)

                        If found = ComID AndAlso tsb.Checked = True Then
                            Nachtdienste.Add(New NachtdienstData(ComID, tsdpsDate.Selector.Start, tsdpsDate.Selector.End, mickShowBD.Checked, mickShowNotes.Checked))
                            Exit For
                        End If
                    Next

                Next
            Else
                ' Single-company case: only the current company is loaded.
                Nachtdienste.Add(New NachtdienstData(CompanyId, tsdpsDate.Selector.Start, tsdpsDate.Selector.End, mickShowBD.Checked, mickShowNotes.Checked))
            End If

            'Mount Information
            Call ResetDatatable()

            IsBusy = False

        End Using
    End Sub

    Private Sub ResetDatatable()
        Using New WaitCursor 'Um den Füllvorgang zu beschleunigen

            IsBusy = True

            ' Rows are cleared, not the table, so the grid keeps its column layout between
            ' reloads.
            dtTemp.Rows.Clear()
            Dim FirstLoop As Boolean = True

            For Each frm As NachtdienstData In Nachtdienste
                Dim Tag As Date = frm.Beginn

                Dim lastMonth As Integer = 0
                ' Steps one day at a time from Beginn while the day is before Ende; each day gets
                ' a row only if it is a scheduled night-duty day or has at least one matching duty
                ' row.
                Do While Tag < frm.Ende
                    Dim HasNachtdienst As Boolean = False
                    Dim ND As Boolean = frm.Tage.IsNachtdienst(Tag)

                    Dim Planer As String = String.Empty
                    Dim PlanerText As String = String.Empty
                    Dim PlannerNote As String = String.Empty

                    'Select UserErrechter
                    For Each rowPlan As DataRow In frm.Dienste.Rows
                        ' Every duty row is scanned for every day; matching rows are joined with
                        ' line breaks, so two people on one day yield a two-line name cell and a
                        ' two-line planning cell.
                        Dim ScanDate As Date = CType(rowPlan.Item(5), Date)

                        If Tag = ScanDate Then
                            If Not Planer = String.Empty Then
                                Planer &= Environment.NewLine
                            End If

                            If Not PlanerText = String.Empty Then
                                PlanerText &= Environment.NewLine
                            End If

                            Planer &= rowPlan.Item(3).ToString & " " & rowPlan.Item(2).ToString
                            PlanerText &= rowPlan.Item(4).ToString
                            HasNachtdienst = True
                        End If
                    Next 'ND Planer

                    For Each rowNote As DataRow In frm.Notes.Rows
                        Dim PlannerNoteDate As Date = CType(rowNote.Item(0), Date)

                        If Tag = PlannerNoteDate Then
                            ' If several notes share the date, the last one read wins.
                            PlannerNote = rowNote.Item(1).ToString
                        End If
                    Next 'Plan note


                    If HasNachtdienst = True OrElse ND = True Then
                        'Create Row
                        Dim rowTemp As DataRow = dtTemp.NewRow

                        rowTemp.Item(0) = frm.CompanyID 'Company index for sorting
                        rowTemp.Item(1) = Tag.ToWeekNumber 'Set KW
                        rowTemp.Item(2) = Tag.ToString("ddd") 'Set Day
                        rowTemp.Item(3) = Tag.Date  'Date
                        rowTemp.Item(4) = Planer  'Set Planer
                        rowTemp.Item(5) = PlanerText  'Plantext

                        ' Only the first company in the list gets month labels: the first row
                        ' written in each month is tagged with the month name and year, and
                        ' lastMonth stops repeats within that month.
                        If FirstLoop = True AndAlso Not lastMonth = Tag.Month Then
                            lastMonth = Tag.Month
                            rowTemp.Item(6) = Tag.ToString("MMMM, yyyy")
                        End If

                        'Set Merker
                        Dim strMerker As String = rowTemp.Item(6).ToString
                        ' A day with duty rows that is not a scheduled night-duty day is marked as
                        ' außertourlich; on a month's first row this gives, for example, the month
                        ' label followed by " - außertourlich".
                        If ND = False Then
                            If strMerker.Length > 0 Then strMerker &= " - "
                            strMerker &= "außertourlich"
                        End If

                        If HasRows(frm.Notes) AndAlso Not PlannerNote = String.Empty Then
                            If strMerker.Length > 0 Then strMerker &= " - "
                            strMerker &= PlannerNote

                        End If
                        ' The Kommentar cell is overwritten with the combined text of month label,
                        ' außertourlich mark and planner note, joined by " - ".
                        rowTemp.Item(endtTemp.Kommentar.ToString) = strMerker


                        dtTemp.Rows.Add(rowTemp)

                    End If

                    Tag = Tag.AddDays(1)
                Loop 'Tag.Day    

                FirstLoop = False
            Next 'Nachtdienste


            dgData.DataSource = dtTemp


            'Adjust DG
            dgData.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dgData.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            'Set Columnwidth
            dgData.Columns(5).HeaderText = String.Empty
            ' Column 5 holds the planning text, so its header is blanked and the meaning is given
            ' in the tooltip instead.
            dgData.Columns(5).ToolTipText = "Bereitschaftsdienst (BD) oder Nachtdienst (ND)"

            'Set Sort order
            dgData.Sort(dgData.Columns(3), System.ComponentModel.ListSortDirection.Ascending)

            ' The company number column is only needed to tell rows apart when more than one
            ' company was loaded.
            If Nachtdienste.Count > 1 Then
                dgData.Columns(0).HeaderText = "BetriebNr"
                dgData.Columns(0).Visible = True
            Else
                dgData.Columns(0).Visible = False
            End If

            'Re-Adjust DG
            dgData.AutoResizeColumns()
            dgData.AutoResizeRows()

            IsBusy = False
        End Using
    End Sub

#End Region

#Region "----- Print -----"

    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' Print stays disabled until the asynchronous dialog reports it has closed, so only one
        ' dialog is open at a time.
        tscmdPrint.Enabled = False
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

    '#### Asynchronous printing
    Dim WithEvents PrinterAsync As New PrintDialogAsync(Me)
    Private gpReport As GridPrinter
    Private PrintFont As New Font("Verdana", 8)
    Private pCellPadding As New SizeF(8.0, 4)
    Private PageNumber As Integer
    Private IsPrintCalced As Boolean = False

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub

    Private Sub PrinterAsync_BeginPrint(sender As Object, e As PrintEventArgs) Handles PrinterAsync.BeginPrint
        'do any other initialization or property setting in this handler
        IsPrintCalced = False
        PageNumber = 0
    End Sub

    Private Sub PrinterAsync_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrinterAsync.PrintPage
        'do all of the printing logic required
        If IsPrintCalced = False Then
            IsPrintCalced = True

            ' The grid printer is created on the first page, because it needs that page's
            ' Graphics, and it is reused for the following pages.
            gpReport = New GridPrinter(dgData, e.Graphics, PrintFont)


            gpReport.HeaderTextCenter = Me.Text & Environment.NewLine & tsdpsDate.Selector.Start.ToString("dd.MM.yyyy") & " bis " & tsdpsDate.Selector.End.ToString("dd.MM.yyyy")
            ' The header shows only the current company number, even when several companies are
            ' listed.
            gpReport.HeaderTextRight = "BetriebsNr: " & CompanyId

        End If

        ' Incremented before printing, so the first page is numbered one.
        PageNumber += 1

        ' Prepare bounds.
        Dim marginBounds As RectangleF = e.MarginBounds
        Dim printLocation As New PointF(marginBounds.Left, marginBounds.Top)


        gpReport.PrintHeaderAndFooter(marginBounds, printLocation, e, PageNumber)
        gpReport.AutoScaleToPage(marginBounds, printLocation, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)


        If gpReport.PrintFinished = False Then
            gpReport.PrintGrid(printLocation, marginBounds, e)

            ' Check for more pages.
            If e.HasMorePages Then Return
        End If
    End Sub
#End Region

#Region "----- Change Period -----"

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Sub tsdpsDate_StartDateChanged(sender As Object, e As EventArgs) Handles tsdpsDate.StartDateChanged
        ReloadForm()
    End Sub

    Private Sub tsdpsDate_EndDateChanged(sender As Object, e As EventArgs) Handles tsdpsDate.EndDateChanged
        ReloadForm()
    End Sub

    Private Sub tscmdYear_Click(sender As Object, e As EventArgs) Handles tscmdYear.Click
        Dim StartDate As Date = DateSerial(Now.Year, Now.Month, 1)
        SetTimeWindow(StartDate, StartDate.AddYears(1).AddDays(-1))
    End Sub

    Private Sub tscmdMonth_Click(sender As Object, e As EventArgs) Handles tscmdMonth.Click
        Dim StartDate As Date = DateSerial(Now.Year, Now.Month, 1)
        ' Covers the current month: the first day plus one month minus one day gives its last day,
        ' for example the thirtieth for a thirty-day month.
        SetTimeWindow(StartDate, StartDate.AddMonths(1).AddDays(-1))
    End Sub

    Private Sub tscmdYearSinceNow_Click(sender As Object, e As EventArgs) Handles tscmdYearSinceNow.Click
        ' Starts at the current moment, time of day included, and runs one year minus one day.
        Dim StartDate As Date = Now
        SetTimeWindow(StartDate, StartDate.AddYears(1).AddDays(-1))
    End Sub

    Private Sub SetTimeWindow(ByVal Start As Date, ByVal Ende As Date)
        ' A disabled Refresh button means a reload or another window change is already running, so
        ' the request is dropped.
        If tscmdRefresh.Enabled = False Then Exit Sub

        Using New WaitCursor
            tscmdRefresh.Enabled = False

            Try
                ' Suppresses the reloads raised by setting Start and End, so the grid is rebuilt
                ' once with both new bounds.
                bDoNotReload = True
                tsdpsDate.Selector.Start = Start
                tsdpsDate.Selector.End = Ende

                bDoNotReload = False

                ReloadForm()

            Catch ex As Exception
                ShowMessage.ShowMessage.Exception(ex, "Zeitfenster konnte nicht geladen werden.")
            End Try

            tscmdRefresh.Enabled = True
        End Using
    End Sub
#End Region

#Region "---- Handle Options -----"

    Private Sub mickShowBD_Click(sender As Object, e As EventArgs) Handles mickShowBD.Click
    End Sub

    Private Sub mickShowBD_CheckedChanged(sender As Object, e As EventArgs) Handles mickShowBD.CheckedChanged
        If ATFormReloading = True Then Exit Sub
        ' The new state is saved to the user's report settings before reloading, so it is restored
        ' the next time the form loads.
        CurrentUser.Settings.Reports.Nachtdienstliste.ShowBD = mickShowBD.Checked
        ReloadForm()
    End Sub

    Private Sub mickShowNotes_Click(sender As Object, e As EventArgs) Handles mickShowNotes.Click
    End Sub

    Private Sub mickShowNotes_CheckedChanged(sender As Object, e As EventArgs) Handles mickShowNotes.CheckedChanged
        If ATFormReloading = True Then Exit Sub
        ' Like the BD option, the notes choice is persisted and then applied by a full reload,
        ' since notes are fetched only when the data objects are built.
        CurrentUser.Settings.Reports.Nachtdienstliste.ShowNotes = mickShowNotes.Checked
        ReloadForm()
    End Sub

#End Region
End Class
