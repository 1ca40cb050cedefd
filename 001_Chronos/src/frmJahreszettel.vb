' Shows one user's yearly time sheet: target and actual values per day with their difference in
' dgZeittafel, and account balances in dgAbwKonten. The sheet can also be printed, with optional
' Nachtdienst and Buchungen sections. ReloadForm loads the year selected in dsYear, derives the
' difference and label columns, and binds the grid. On request it also starts the account load,
' which runs through the tDelayKontoblock timer and the bwKontoBlock worker. ATFormReloading and
' IsBlockReloading decide who re-enables the toolbar: ReloadForm does it if the worker is idle,
' otherwise RunWorkerCompleted does. Printing is driven by PrinterAsync; BeginPrint resets page
' state and each PrintPage call resumes the sections in a fixed order.
Imports System.ComponentModel
Imports Base
Imports Base.Extensions
Imports Chronos.GUI
Imports Chronos.Query
Imports System.Drawing.Printing

Public Class frmJahreszettel
    Inherits ATFormEx


#Region "Beziehungen"

    ''' <summary>
    ''' Carries the user and date range from the UI thread to bwKontoBlock_DoWork, which receives it
    ''' as e.Argument.
    ''' </summary>
    Private Class KontoBlockEventArgs
        Public intUID As Integer
        ''' <summary>
        ''' Both callers set StartDate to the day before the year starts and EndDate to the year's
        ''' end.
        ''' </summary>
        Public StartDate, EndDate As Date

        Public Sub New(iUID As Integer, startDate As Date, endDate As Date)
            Me.intUID = iUID
            Me.StartDate = startDate
            Me.EndDate = endDate
        End Sub
    End Class


    ''' <summary>
    ''' The time-sheet table built by ReloadForm. CalcSumBlock reads it by DataTable column index,
    ''' and dgZeittafel_CellFormatting reads it by row index.
    ''' </summary>
    Private dtZeittafel As DataTable
#End Region

#Region "Enumerations"

    ''' <summary>
    ''' Member order must match the column order of dgZeittafel, because the values are used
    ''' directly as Cells() and column indices.
    ''' </summary>
    Public Enum enDG
        KW
        Datum
        Wochentag
        Soll_Arbeitszeit
        Soll_Summe
        IST_Arbeitszeit
        IST_Summe
        Differenz
        DifferenzTimeSpan
        Diff_Pos
        Diff_Neg
        Urlaub_Summe
        ND
        Korr
        Kommentar
    End Enum

    ''' <summary>
    ''' Member order must match the column order of dgAbwKonten. The values index its Columns in
    ''' Load, tDelayKontoblock_Tick and the cell formatting.
    ''' </summary>
    Public Enum enDG_KontoBlock
        Konto
        Uebertrag
        Ist
        Saldo
        Buchungen
    End Enum

#End Region


#Region "Öffentliche Properties"


    ''' <summary>
    ''' True while either the whole form or only the account block is being loaded.
    ''' </summary>
    Public ReadOnly Property IsReloading As Boolean
        Get
            If Not ATFormReloading AndAlso Not IsBlockReloading = True Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Set when an account load is requested and cleared at the end of
    ''' bwKontoBlock_RunWorkerCompleted, whatever the outcome. While it is set, ReloadForm keeps
    ''' printing disabled.
    ''' </summary>
    Public IsBlockReloading As Boolean

    ''' <summary>
    ''' Inverted into the ReadOnly flag of the account detail form opened by a double-click in
    ''' dgAbwKonten.
    ''' </summary>
    Public Property EditRights As Boolean
        Get
            Return prv_EditRights
        End Get
        Set(value As Boolean)
            prv_EditRights = value
        End Set
    End Property

    Public Property UserTitle As String
        Get
            Return prv_UserTitle
        End Get
        Set(value As String)
            prv_UserTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Start of the selected year: a SelectedDate of 15.06.2024 gives the start of 2024.
    ''' </summary>
    Public ReadOnly Property DateWindowStart As DateTime
        Get
            Return Me.dsYear.Selector.SelectedDate.ToStartOfYear()
        End Get
    End Property

    Public ReadOnly Property DateWindowEnd As DateTime
        Get
            Return Me.dsYear.Selector.SelectedDate.ToEndOfYear()
        End Get
    End Property

#End Region

#Region "Private Members"
    ''' <summary>
    ''' Checked by the menu handlers so that setting check states programmatically does not write
    ''' user settings.
    ''' </summary>
    Private IsInitializing As Boolean
    Private prv_EditRights As Boolean
    Private prv_UserTitle As String
    ''' <summary>
    ''' Cleared by SubformClosed.
    ''' </summary>
    Private SubformShown As Boolean
#End Region


#Region "Form Events"

    ''' <summary>
    ''' Only sets colours, fonts and the initial layout; data is loaded later from Shown.
    ''' </summary>
    Private Sub frmMA_Monatsreport_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.tsHeader.BackColor = ColorTable.Background.Form_Light
        Me.ssFooter.BackColor = ColorTable.Background.Form_Light

        Me.dgAbwKonten.BackgroundColor = ColorTable.Background.Form_Light
        Me.dgAbwKonten.AlternatingRowsDefaultCellStyle.BackColor = ColorTable.Background.DatagridRow_Alternating
        ' Konto and Saldo headers get a bold copy of the grid font; their cells are made bold in
        ' dgAbwKonten_CellFormatting.
        Me.dgAbwKonten.Columns(enDG_KontoBlock.Konto).HeaderCell.Style.Font = New Font(Me.dgAbwKonten.Font, FontStyle.Bold)
        Me.dgAbwKonten.Columns(enDG_KontoBlock.Saldo).HeaderCell.Style.Font = New Font(Me.dgAbwKonten.Font, FontStyle.Bold)

        Me.UsernameLabel = Me.tslblUsername
        Me.lblBDValue.BackColor = ColorTable.Background.Label_Normal
        Me.lblNDValue.BackColor = ColorTable.Background.Label_Normal

        Dim bExpand As Boolean = False

        ' bExpand is False, so Panel2 starts collapsed; the dgData section in ReloadForm and in
        ' printing only runs while it is expanded.
        Me.SplitContainer1.Panel2Collapsed = Not bExpand

        Me.tslblStatus.Visible = False
    End Sub


    Private Sub frmMA_Monatsreport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Paints the form before the load starts, because ReloadForm runs on the UI thread under a
        ' wait cursor.
        Me.Refresh()

        ReloadForm(True)
    End Sub


    Private Sub frmMA_Monatsreport_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ignores keys while a reload is in progress, so paging cannot start a second ReloadForm
        ' on top of the first.
        If Me.ATFormReloading Then
            Return
        End If

        Select Case e.Modifiers
            Case Keys.None
                Select Case e.KeyCode
                    ' The arrow keys reuse the button handlers, which move one year back or
                    ' forward and reload.
                    Case Keys.Left
                        Me.cmdKWBack_Click(Me.cmdKWBack, EventArgs.Empty)
                    Case Keys.Right
                        Me.cmdKWForward_Click(Me.cmdKWForward, EventArgs.Empty)
                    Case Keys.Escape
                        Me.Close()
                End Select
        End Select
    End Sub

#End Region

#Region "Upper Toolstrip"

    ''' <summary>
    ''' Reloads the time sheet for the selected year. ReloadKontoBlock = False keeps the current
    ''' account grid, as SubformClosed does. Order matters: controls are disabled first and the
    ''' table is filled and marked before binding. Only after binding can the rows be coloured,
    ''' because the colouring walks the grid rows.
    ''' </summary>
    Public Sub ReloadForm(Optional ByVal ReloadKontoBlock As Boolean = True)

        Using New WaitCursor
            With tscmdRefresh
                .Enabled = False
            End With

            tscmdPrint.Enabled = False
            cmdKWForward.Enabled = False
            cmdKWBack.Enabled = False
            ' Every navigation control is disabled here. They are re-enabled further down, or in
            ' bwKontoBlock_RunWorkerCompleted, or by the timer path.
            Me.dsYear.Enabled = False

            Me.ATFormReloading = True

            dtZeittafel = Query.Mitarbeiter.GetStundenzettel(Me.UserID, Me.DateWindowStart, Me.DateWindowEnd)
            For Each dr As DataRow In dtZeittafel.Rows
                Dim dblSoll As Double = 0
                Dim dblIST As Double = 0
                Dim dblDiff As Double

                ' Columns 2 and 4 are read as text and parsed with Double.Parse, which uses the
                ' current culture. A DBNull value counts as 0.
                If Not IsDBNull(dr.Item(2)) Then dblSoll = Double.Parse(CStr(dr.Item(2)))
                If Not IsDBNull(dr.Item(4)) Then dblIST = Double.Parse(CStr(dr.Item(4)))

                ' Example: target 8 and actual 9.5 give 1.5, stored in column 12 and in column 15.
                ' Actual 6 gives -2, stored in column 12 and in column 14. A zero difference
                ' writes nothing, so those cells keep what the query returned.
                dblDiff = dblIST - dblSoll
                If Not dblDiff = 0 Then
                    dr.Item(12) = dblDiff
                    If dblDiff > 0 Then
                        dr.Item(15) = dblDiff
                    Else
                        dr.Item(14) = dblDiff
                    End If
                End If
            Next

            If ReloadKontoBlock Then
                Me.IsBlockReloading = True
                ' When visible, the grid shows a placeholder and the delay timer is restarted.
                ' Toggling Enabled resets the timer interval, so quick year changes lead to a
                ' single load after the last one.
                If Me.Visible Then
                    Me.dgAbwKonten.DataSource = Nothing
                    Me.dgAbwKonten.Rows.Clear()
                    If Me.dgAbwKonten.RowCount = 0 Then Me.dgAbwKonten.Rows.Add("Blättert...")

                    ' The timer tick does the actual load start; see tDelayKontoblock_Tick.
                    tDelayKontoblock.Enabled = False
                    tDelayKontoblock.Enabled = True

                Else
                    ' When the form is not visible, the load starts at once.
                    ' BackgroundWorker.RunWorkerAsync throws if the worker is still busy, so this
                    ' path depends on no earlier load still running.
                    Me.dgAbwKonten.DataSource = Nothing
                    ' StartDate is one day before the year: for 2024 the range starts on
                    ' 31.12.2023.
                    bwKontoBlock.RunWorkerAsync(New KontoBlockEventArgs(Me.UserID, Me.DateWindowStart.AddDays(-1), Me.DateWindowEnd))
                End If

                ' Drops the Buchungen printer of an earlier load; PrintPage creates a new one if
                ' the option is checked.
                If Not Me.gpBuchungen Is Nothing Then Me.gpBuchungen = Nothing


            End If
            ' Must run before binding, because it fills the weekday and week columns and replaces
            ' the markers that the grid shows.
            Me.CalcSumBlock()

            If Me.Visible Then

                ' RememberDGRow wraps the rebinding; in the visible case it is given dgZeittafel
                ' before the DataSource changes.
                Using ras As New RememberDGRow(Me.dgZeittafel)
                    Me.dgZeittafel.DataSource = Me.dtZeittafel
                End Using
            Else
                Me.dgZeittafel.DataSource = Me.dtZeittafel
            End If


            ' Row styles are set per cell after binding. Rebinding in the next ReloadForm builds
            ' new rows, so colours do not build up.
            For Each dgRow As DataGridViewRow In Me.dgZeittafel.Rows

                With dgRow.Cells(enDG.Datum)
                    If Not .Value Is Nothing AndAlso Not .Value.ToString = "" Then
                        Dim strDate As Date = Convert.ToDateTime(.Value)
                        ' Sundays, and dates for which GetFeiertag returns a non-empty string, get
                        ' a light red background on all cells and red date and weekday text.
                        If strDate.DayOfWeek = DayOfWeek.Sunday Or (strDate.GetFeiertag(False).Length > 0) Then
                            For Each dgCell As DataGridViewCell In dgRow.Cells
                                dgCell.Style.BackColor = Color.FromArgb(255, 225, 225)
                            Next

                            .Style.ForeColor = Color.Red
                            dgRow.Cells(enDG.Wochentag).Style.ForeColor = Color.Red
                        End If
                    End If
                End With

                With dgRow.Cells(enDG.Differenz)
                    If Not .Value Is Nothing AndAlso Not .Value.ToString = "" Then
                        ' A negative difference turns both the numeric column and the
                        ' DifferenzTimeSpan column red.
                        Dim dOT As Double = Convert.ToDouble(.Value)
                        If dOT < 0 Then
                            .Style.ForeColor = Color.Red
                            dgRow.Cells(enDG.DifferenzTimeSpan).Style.ForeColor = Color.Red
                        End If
                    End If
                End With

                ' The Urlaub_Summe column is always drawn in red text, whatever its value.
                dgRow.Cells(enDG.Urlaub_Summe).Style.ForeColor = Color.Red

            Next
            Me.dgZeittafel.AutoResizeColumns()
            Me.dgZeittafel.AutoResizeRows()

            ' The dgData section is only loaded when Panel2 of SplitContainer1 is expanded.
            If Me.SplitContainer1.Panel2Collapsed = False Then
                Using ras As New RememberDGRow(Me.dgData)
                    Me.dgData.DataSource = Query.Nachtdienst.GetFeeValuesInMonth(Me.CompanyID, Me.UserID, Me.dsYear.Selector.SelectedDate)
                End Using

                Dim dt As DataTable = Query.Nachtdienst.GetNdBdInMonth(Me.CompanyID, Me.UserID, Me.dsYear.Selector.SelectedDate)
                ' Row 0 holds the count in column 0, shown without decimals with "Tag" only for
                ' exactly 1, and the value in column 1, shown with two decimals. With no rows the
                ' labels keep their old text.
                If dt.HasRows Then
                    Dim dOV As Double = CDbl(dt.Rows(0).Item(0))
                    Me.lblNDValue.Text = dOV.ToString("F0")
                    Me.lblNDValueDesc2.Text = If(dOV = 1, "Tag", "Tage")

                    dOV = CDbl(dt.Rows(0).Item(1))
                    Me.lblBDValue.Text = dOV.ToString("F2")
                End If
            End If
            ' When the worker is busy, the buttons stay disabled and
            ' bwKontoBlock_RunWorkerCompleted re-enables them. In the delayed case the worker has
            ' not started yet, so the buttons come back here and the timer tick disables them
            ' again.
            If Not Me.bwKontoBlock.IsBusy Then
                tscmdRefresh.Enabled = True
                ' While an account load is pending, printing stays disabled until
                ' bwKontoBlock_RunWorkerCompleted has filled the account grid.
                Me.tscmdPrint.Enabled = Not Me.IsBlockReloading
                Me.cmdKWForward.Enabled = True
                Me.cmdKWBack.Enabled = True
                Me.dsYear.Enabled = True

            End If

            ' Cleared last, so that the check-state handlers fired during binding do not store
            ' settings.
            Me.ATFormReloading = False
        End Using
    End Sub

    ''' <summary>
    ''' Fills the weekday name (column 11) and week number (column 10) from the date in column 0,
    ''' skipping rows without a date. It also turns the {1} and {2} markers in column 3 into
    ''' superscript footnote signs. The status label shows one footnote line per marker type found;
    ''' the two lines are separated by a newline when both occur. With no markers the label is
    ''' hidden. The label text is also used as the print footer.
    ''' </summary>
    Public Sub CalcSumBlock()

        Dim blnAllInStd, blnBereitschaftStd As Boolean
        blnAllInStd = False
        blnBereitschaftStd = False

        'Day_ddd & TurnusZeiten
        For Each _drw As DataRow In Me.dtZeittafel.Rows
            If IsDBNull(_drw.Item(0)) Then
                Continue For
            End If

            Dim _date As Date = Convert.ToDateTime(_drw.Item(0))
            ' "ddd" gives the abbreviated day name in the current culture.
            _drw.Item(11) = _date.ToString("ddd")
            _drw.Item(10) = _date.ToWeekNumber
            ' Each marker type only needs to be seen once; the flags decide which footnote lines
            ' appear below.
            If _drw.Item(3).ToString.Contains("{1}") Then
                _drw.Item(3) = _drw.Item(3).ToString.Replace("{1}", "¹⁾")
                If Not blnAllInStd Then blnAllInStd = True
            End If
            If _drw.Item(3).ToString.Contains("{2}") Then
                _drw.Item(3) = _drw.Item(3).ToString.Replace("{2}", "²⁾")
                If Not blnBereitschaftStd Then blnBereitschaftStd = True
            End If
        Next

        Me.tslblStatus.Text = String.Empty
        If blnAllInStd OrElse blnBereitschaftStd Then
            Me.tslblStatus.Visible = True
            If blnAllInStd Then Me.tslblStatus.Text = "¹⁾ Zeiten sind bereits bezahlte All-In Zeiten"
            If blnBereitschaftStd Then
                If blnAllInStd Then Me.tslblStatus.Text &= System.Environment.NewLine
                Me.tslblStatus.Text &= "²⁾ Zeiten sind Bereitschaftsdienst"
            End If
        Else
            Me.tslblStatus.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' If the worker is still busy, the handler returns before disabling the timer, so it fires
    ''' again after the next interval until the worker is free.
    ''' </summary>
    Private Sub tDelayKontoblock_Tick(sender As Object, e As EventArgs) Handles tDelayKontoblock.Tick
        If bwKontoBlock.IsBusy Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        tscmdRefresh.Enabled = False
        Me.tscmdPrint.Enabled = False
        Me.cmdKWForward.Enabled = False
        Me.cmdKWBack.Enabled = False
        Me.dsYear.Enabled = False

        tDelayKontoblock.Enabled = False
        Me.dgAbwKonten.DataSource = Nothing

        Me.dgAbwKonten.Rows.Clear()
        ' A plain text row, which is only possible because DataSource was set to Nothing first.
        Me.dgAbwKonten.Rows.Add("Lädt...")


        ' Header texts carry the years: for 2024, Uebertrag shows 2023 and Saldo shows 2024.
        Me.dgAbwKonten.Columns(enDG_KontoBlock.Uebertrag).HeaderText = (Me.DateWindowStart.Year - 1).ToString
        Me.dgAbwKonten.Columns(enDG_KontoBlock.Saldo).HeaderText = Me.DateWindowStart.Year.ToString

        bwKontoBlock.RunWorkerAsync(New KontoBlockEventArgs(Me.UserID, Me.DateWindowStart.AddDays(-1), Me.DateWindowEnd))
    End Sub

    ''' <summary>
    ''' Runs on a worker thread. DoAutoCalc runs first, with the form's own UserID and CompanyID,
    ''' before the account query. The table returned by the query becomes e.Result for
    ''' RunWorkerCompleted.
    ''' </summary>
    Private Sub bwKontoBlock_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwKontoBlock.DoWork
        Dim args As KontoBlockEventArgs = DirectCast(e.Argument, KontoBlockEventArgs)

        Vacation.Vacation.DoAutoCalc(Me.UserID, Me.CompanyID)

        e.Result = Query.Mitarbeiter.GetStundenzettel_KontoBlock(args.intUID, args.StartDate, args.EndDate)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. On success it rewrites the display texts by the row type in column 0,
    ''' binds the table, sizes the grid and re-enables the controls unless a ReloadForm is running.
    ''' On error it shows the exception. A cancelled run does neither. In every case
    ''' IsBlockReloading is reset at the end.
    ''' </summary>
    Private Sub bwKontoBlock_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwKontoBlock.RunWorkerCompleted
        If Not e.Cancelled AndAlso e.Error Is Nothing Then

            Dim dt As DataTable = CType(e.Result, DataTable)
            For Each dr As DataRow In dt.Rows

                Select Case CInt(dr.Item(0))
                    Case 6
                        ' The text must contain "(" followed by day and month separated by dots,
                        ' otherwise s(1) throws. Example for 2024: "A (15.03.)" gives day 15 and
                        ' month 3, so the date is 15.03.2024. One year later minus a day is
                        ' 14.03.2025, which yields "A bis 14.03.2025 noch".
                        Dim s() As String = Split(dr.Item(1).ToString, "(")
                        Dim str As String = s(0) & "bis "
                        s = Split(s(1), ".")
                        Dim strDate As Date = DateSerial(Me.DateWindowStart.Year, CInt(s(1)), CInt(s(0)))
                        dr.Item(1) = str & strDate.AddYears(1).AddDays(-1).ToString("dd.MM.yyyy") & " noch"
                    Case 3
                        dr.Item(1) = dr.Item(1).ToString & " (Diff≙Soll/Ist)"

                        ' A negative value in column 4 adds "Lasten", while zero or a positive
                        ' value adds "Gunsten". The newline puts this on a second line, which
                        ' AutoResizeRows makes visible.
                        Dim blnZuLasten As Boolean = CDbl(dr.Item(4)) < 0
                        Dim _str As String = dr.Item(1).ToString & System.Environment.NewLine & "zu Ihren"
                        If blnZuLasten Then
                            _str &= " Lasten"
                        Else
                            _str &= " Gunsten"
                        End If
                        dr.Item(1) = _str

                    Case Else
                        ' All other row types show columns 2 and 4 without sign: -3.5 is shown as
                        ' 3.5.
                        dr.Item(2) = Math.Abs(CDec(dr.Item(2)))
                        dr.Item(4) = Math.Abs(CDec(dr.Item(4)))

                End Select
            Next

            Me.dgAbwKonten.DataSource = dt
            Me.dgAbwKonten.AutoResizeColumns()
            Me.dgAbwKonten.AutoResizeRows()

            ' The grid width is the sum of its visible column widths plus 30, so it is only as
            ' wide as its content.
            Dim intW As Integer = 0
            For Each dgCol As DataGridViewColumn In Me.dgAbwKonten.Columns
                If dgCol.Visible Then
                    intW += dgCol.Width
                End If
            Next
            Me.dgAbwKonten.Width = intW + 30

            If Not Me.ATFormReloading Then
                Me.tscmdRefresh.Enabled = True
                Me.tscmdPrint.Enabled = True
                Me.cmdKWForward.Enabled = True
                Me.cmdKWBack.Enabled = True
                Me.dsYear.Enabled = True

            End If

            Cursor.Current = Cursors.Default
        ElseIf e.Error IsNot Nothing Then
            ShowMessage.ShowMessage.Exception(e.Error, "Fehler beim Laden der Abwesenheitskonten.")
            If Not Me.ATFormReloading Then
                Me.tscmdRefresh.Enabled = True
                Me.cmdKWForward.Enabled = True
                Me.cmdKWBack.Enabled = True
                Me.dsYear.Enabled = True
            End If

            Cursor.Current = Cursors.Default
        End If

        Me.IsBlockReloading = False

    End Sub


    Private Sub dgZeittafel_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgZeittafel.CellContentClick

    End Sub


    Private Sub dgZeittafel_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgZeittafel.CellDoubleClick
    End Sub

    Private Sub dgZeittafel_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgZeittafel.CellEnter

    End Sub

    ''' <summary>
    ''' Moves the current cell to the clicked cell for any mouse button; by default a DataGridView
    ''' changes the current cell only on a left click. Header cells (index -1) are ignored.
    ''' </summary>
    Private Sub dgZeittafel_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgZeittafel.CellMouseDown
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            With Me.dgZeittafel
                .CurrentCell = .Rows(e.RowIndex).Cells(e.ColumnIndex)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Reads the status from dtZeittafel by e.RowIndex, so it relies on grid row N showing table
    ''' row N, which only holds while the grid is not sorted or filtered. The status in column 8 is
    ''' cast to ISTZeitStatus and combined into the back colour.
    ''' </summary>
    Private Sub dgZeittafel_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgZeittafel.CellFormatting
        'ZeitTafel
        If Me.mickState.Checked Then
            If Not IsDBNull(Me.dtZeittafel.Rows(e.RowIndex).Item(8)) Then
                Select Case DirectCast(Me.dtZeittafel.Rows(e.RowIndex).Item(8), Status.ISTZeitStatus)
                    Case Status.ISTZeitStatus.editOK_User, Status.ISTZeitStatus.editOK_Chef
                        e.CellStyle.BackColor = e.CellStyle.BackColor.Combine(Color.PaleGreen)
                    Case Status.ISTZeitStatus.Imported
                        e.CellStyle.BackColor = e.CellStyle.BackColor.Combine(Color.FromArgb(255, 253, 253, 152))
                End Select
            End If
        End If

        Select Case CType(e.ColumnIndex, enDG)
            Case enDG.Datum
                ' A date of 05.03.2024 is shown as "05.03."; the year is already in the form and
                ' header.
                e.CellStyle.Format = "dd.MM."
            Case enDG.DifferenzTimeSpan

        End Select
    End Sub

    ''' <summary>
    ''' The button stays disabled until PrinterAsync_PrintDialogClosed re-enables it, so only one
    ''' dialog can be open at a time.
    ''' </summary>
    Private Sub tscmdPrint_ButtonClick(sender As Object, e As EventArgs) Handles tscmdPrint.ButtonClick
        Me.tscmdPrint.Enabled = False
        Me.PrinterAsync.ShowPrintDialogAsync()
    End Sub

    ''' <summary>
    ''' Uses the settings of the given dialog and prints without showing a dialog. It goes through
    ''' the same BeginPrint and PrintPage handlers.
    ''' </summary>
    Public Sub SilentPrint(dlg As PrintDialog)
        Me.PrinterAsync.PrintDocument.PrinterSettings = dlg.PrinterSettings
        Me.PrinterAsync.PrintDocument.Print()
    End Sub

    Private Sub miBuchungslistendruck_Click(sender As Object, e As EventArgs) Handles miBuchungslistendruck.Click
        'Nothing to do
    End Sub

    Private Sub miBuchungslistendruck_CheckedChanged(sender As Object, e As EventArgs) Handles miBuchungslistendruck.CheckedChanged
        ' Changes made while loading or initializing are not stored as user settings.
        If Me.IsInitializing OrElse Me.ATFormReloading Then Return
        CurrentUser.Settings.Monatszettel.BuchungslisteDrucken = Me.miBuchungslistendruck.Checked
    End Sub

    Private Sub miNewPageAfterSignature_Click(sender As Object, e As EventArgs) Handles miNewPageAfterSignature.Click
        'Nothing to do
    End Sub

    Private Sub miNewPageAfterSignature_CheckedChanged(sender As Object, e As EventArgs) Handles miNewPageAfterSignature.CheckedChanged
        If Me.IsInitializing OrElse Me.ATFormReloading Then Return
        CurrentUser.Settings.Monatszettel.NewPageAfterSignature = Me.miNewPageAfterSignature.Checked
    End Sub

#End Region

#Region "Asynchroner PrintDialog"

    ''' <summary>
    ''' Measured both for the first-page height estimate and when drawing, so changing the text
    ''' changes the page-1 scale factor.
    ''' </summary>
    Private Const SignatureText As String = "Ich bestätige die Angaben mit meiner Unterschrift: ____________________"
    Private WithEvents PrinterAsync As PrintDialogAsync

    ''' <summary>
    ''' Page state shared between BeginPrint and the repeated PrintPage calls of one job. The
    ''' GridPrinters hold their own progress through PrintFinished.
    ''' </summary>
    Private PrintFont As Font
    Private TotalWidthPage1 As Single
    Private TotalHeightPage1 As Single
    Private gpKonten As GridPrinter
    Private gpZT As GridPrinter
    Private gpND As GridPrinter
    Private gpBuchungen As GridPrinter
    Private pCellPadding As SizeF
    Private PageNumber As Integer
    Private SignaturePrinted As Boolean
    Private NDDaysPrinted As Boolean
    Private gpND_OnPage As Integer
    Private IsPrintCalced As Boolean

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        Me.tscmdPrint.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs once per job. Resetting IsPrintCalced makes the first PrintPage rebuild all
    ''' GridPrinters, so a second print starts again at the first row.
    ''' </summary>
    Private Sub PrinterAsync_BeginPrint(sender As Object, e As PrintEventArgs) Handles PrinterAsync.BeginPrint
        Me.TotalWidthPage1 = 0
        Me.TotalHeightPage1 = 0
        Me.PrinterAsync.PrintDocument.DocumentName = String.Format("Jahreszettel {0} {1}", Me.Username, Me.dsYear.Selector.SelectedDate.ToString("yyyy"))

        Me.PageNumber = 0
        Me.SignaturePrinted = False
        Me.NDDaysPrinted = False

        Me.IsPrintCalced = False
    End Sub

    ''' <summary>
    ''' Called once per page. Each section is skipped once it is finished, and a section that sets
    ''' HasMorePages ends the page with Exit Sub, so the next call picks up where the last one
    ''' stopped. The sections come in a fixed order: main grid, accounts, signature line, dgData,
    ''' then Buchungen.
    ''' </summary>
    Private Sub PrinterAsyncc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrinterAsync.PrintPage

        Dim p As PointF

        Dim strFormat As StringFormat
        Dim printPosition As PointF

        ' Done on the first page only, because GridPrinter needs a Graphics for measuring. The
        ' page-1 size estimate is built from the main and account grids plus two signature-line
        ' heights.
        If Not Me.IsPrintCalced Then
            Me.IsPrintCalced = True

            'Calc Konten Width / Height
            Me.gpZT = New GridPrinter(DirectCast(Me.dgZeittafel, DataGridView), e.Graphics, Me.PrintFont)

            Me.gpKonten = New GridPrinter(DirectCast(Me.dgAbwKonten, DataGridView), e.Graphics, New Font(Me.gpZT.Font.Name, Me.gpZT.Font.Size + 1, FontStyle.Bold))
            ' Sets the entry for the Konto column to the main grid font, so only the other account
            ' columns use the larger bold font.
            Me.gpKonten(enDG_KontoBlock.Konto) = Me.gpZT.Font

            Me.TotalWidthPage1 = Math.Max(Me.gpZT.Size.Width, Me.gpKonten.Size.Width)

            printPosition = CType(e.Graphics.MeasureString(SignatureText, Me.PrintFont) + Me.pCellPadding, PointF)
            Me.TotalHeightPage1 = Me.gpKonten.Size.Height + Me.gpZT.Size.Height + (printPosition.Y * 2)

            Me.gpZT.HeaderFontLeft = New Font(Me.PrintFont.Name, Me.PrintFont.Size + 1)
            Me.gpZT.HeaderTextCenter = "Jahreszettel" & System.Environment.NewLine & Me.dsYear.Selector.SelectedDate.ToString("yyyy")
            Me.gpZT.HeaderFontCenter = New Font(Me.gpZT.Font.Name, Me.gpZT.Font.Size + 1, FontStyle.Bold)
            Me.gpZT.HeaderTextRight = Me.Username
            If Me.UserTitle.Length > 0 Then
                Me.gpZT.HeaderTextRight = Me.UserTitle & " " & Me.gpZT.HeaderTextRight
            End If
            Me.gpZT.HeaderFontRight = New Font(Me.gpZT.Font.Name, Me.gpZT.Font.Size + 1, FontStyle.Bold)

            Me.gpZT.FooterTextLeft = Me.tslblStatus.Text

            'Calc Nd Width / Height
            If Me.SplitContainer1.Panel2Collapsed = False Then
                Me.gpND = New GridPrinter(DirectCast(Me.dgData, DataGridView), e.Graphics, Me.PrintFont)
            End If

            'Calc Buchungen Width / Height
            If Me.miBuchungslistendruck.Checked AndAlso CreateBuchungenGrid() Then
                Me.gpBuchungen = New GridPrinter(DirectCast(Me.dgBuchungen, DataGridView), e.Graphics, Me.PrintFont)
            End If

        End If


        'Print Start
        Me.PageNumber += 1

        Dim ActiveBounds As RectangleF = CType(e.MarginBounds, RectangleF)
        p = New Point(CInt(ActiveBounds.Left), CInt(ActiveBounds.Top))

        strFormat = New StringFormat()

        'Print Header and Footer
        Me.gpZT.PrintHeaderAndFooter(ActiveBounds, p, e, Me.PageNumber)

        'Calculate Width/Height Factor
        Dim factor As Single = 0
        ' factor is the smaller of the two ratios. Example: bounds 700×1000 and content 800×1100
        ' give 0.875 and about 0.909, so factor is 0.875.
        Dim factorWidth As Single = ActiveBounds.Width / Me.TotalWidthPage1
        Dim factorHeight As Single = ActiveBounds.Height / Me.TotalHeightPage1
        factor = Math.Min(factorWidth, factorHeight)

        'Scale for whole page
        If Me.PageNumber = 1 AndAlso factor > 0.75 AndAlso factor < 1 Then

            e.Graphics.ScaleTransform(factor, factor)

            ActiveBounds = New RectangleF(ActiveBounds.X / factor, ActiveBounds.Y / factor, ActiveBounds.Width / factor, ActiveBounds.Height / factor)
            p = New Point(CInt(p.X / factor), CInt(p.Y / factor))

            'Other Page much bigger or smaller, only Width used
        ElseIf (Me.PageNumber = 1 AndAlso factor > 1) OrElse (factor <= 0.75 AndAlso factorWidth > 1) Then
            Me.gpZT.WidthScaleFactor = factorWidth
        End If

        'Print Grid
        If Not Me.gpZT.PrintFinished Then
            Me.gpZT.PrintGrid(p, ActiveBounds, e)
            If e.HasMorePages Then Exit Sub

            ' Gap between the main grid and the account grid once the main grid is done.
            p.Y += 20
        End If

        If Not Me.gpKonten.PrintFinished Then
            Dim _startX As Integer = p.X
            ' Centres the account grid: bounds 700 wide and a grid 400 wide move it 150 to the
            ' right. X is restored afterwards.
            If ActiveBounds.Width > Me.gpKonten.Size.Width Then
                p.X += CInt((ActiveBounds.Width - Me.gpKonten.Size.Width) / 2)
            End If
            Me.gpKonten.PrintGrid(p, ActiveBounds, e)
            p.X = _startX

            If e.HasMorePages Then Exit Sub
        End If


        'Print Signature/Date line
        If Not Me.SignaturePrinted Then

            printPosition = CType(e.Graphics.MeasureString(SignatureText, Me.PrintFont) + Me.pCellPadding, PointF)
            p.Y = CInt(p.Y + printPosition.Y)

            Dim printRec As New Rectangle(p.X, p.Y, CInt(ActiveBounds.Width), CInt(ActiveBounds.Top))

            strFormat.Alignment = StringAlignment.Near
            e.Graphics.DrawString(SignatureText, Me.PrintFont, Brushes.Black, printRec, strFormat)

            ' Leaves one and a half line heights of space below the signature.
            p.Y = CInt(p.Y + (printPosition.Y * 1.5))

            Me.SignaturePrinted = True

            ' With the page-break option checked, a new page starts after the signature, but only
            ' when Buchungen or dgData content follows.
            If (Me.miBuchungslistendruck.Checked OrElse SplitContainer1.Panel2Collapsed = False) Then
                If Me.miNewPageAfterSignature.Checked Then
                    e.HasMorePages = True
                    Exit Sub
                End If
            End If

        End If


        'Print Nachtdienst
        If SplitContainer1.Panel2Collapsed = False Then

            'Check ob ND-Spalte eingehalten werden kann bzw. nächste Seite
            If ActiveBounds.Bottom < p.Y + Me.gpND.Size.Height Then
                e.HasMorePages = True
                Exit Sub
            End If

            'ND-Hinweistext
            Dim NDText, NDVauleStr, NDDaysStr, BDVauleStr, BDDaysStr As String
            NDText = Me.lblND.Text
            NDVauleStr = String.Format("{0}: ", Me.lblNDValueDesc.Text)
            NDDaysStr = String.Format("{0} {1}", Me.lblNDValue.Text, Me.lblNDValueDesc2.Text)
            BDVauleStr = String.Format("{0}: ", Me.lblBDValueDesc.Text)
            BDDaysStr = String.Format("{0} {1}", Me.lblBDValue.Text, Me.lblBDValueDesc2.Text)

            Dim mNDTextHeight, mNDTextWidth As Single
            ' The text box width is the widest of its three lines plus 10; its height is the three
            ' line heights plus padding.
            Dim textSize As SizeF = e.Graphics.MeasureString(NDText, Me.PrintFont)
            mNDTextHeight = textSize.Height + Me.pCellPadding.Height
            mNDTextWidth = textSize.Width + 10


            textSize = e.Graphics.MeasureString(NDVauleStr & NDDaysStr, Me.PrintFont)
            mNDTextHeight += textSize.Height + Me.pCellPadding.Height
            mNDTextWidth = Math.Max(mNDTextWidth, textSize.Width + 10)

            textSize = e.Graphics.MeasureString(BDVauleStr & BDDaysStr, Me.PrintFont)
            mNDTextHeight += textSize.Height + Me.pCellPadding.Height
            mNDTextWidth = Math.Max(mNDTextWidth, textSize.Width + 10)

            Dim blnNewLine As Boolean = False
            Dim blnLineBreak As Boolean = False
            'Check Width
            If ActiveBounds.Width > mNDTextWidth + Me.gpND.Size.Width + 10 Then
                'Print GPND Right, Text Left
                blnLineBreak = True

                If ActiveBounds.Bottom < p.Y + Math.Max(Me.gpND.Size.Height, mNDTextHeight) Then blnNewLine = True
            Else
                'Check ob in drei Zeilen rein
                If ActiveBounds.Bottom < p.Y + Me.gpND.Size.Height Then blnNewLine = True
            End If

            If blnNewLine Then
                e.HasMorePages = True
                Exit Sub
            End If

            ' Records the page on which the dgData grid was printed.
            If Not Me.gpND.PrintFinished Then
                Me.gpND.PrintGrid(p, ActiveBounds, e)
                Me.gpND_OnPage = Me.PageNumber
                If e.HasMorePages Then Exit Sub
            End If

            If Not Me.NDDaysPrinted Then
                If blnLineBreak Then
                    ' Side by side: the text box starts 5 to the right of the grid and back up at
                    ' the grid's top. Otherwise it goes 5 below the grid.
                    p = New Point(p.X + Me.gpND.Size.Width + 5, p.Y - Me.gpND.Size.Height)
                Else
                    p.Y += Me.gpND.Size.Height + 5
                End If

                ' The row height comes from measuring a fixed sample string in PrintFont.
                Dim cellH As Integer = CInt(e.Graphics.MeasureString("Ägypten", Me.PrintFont).Height)

                Using gridBrush = New Pen(Me.dgData.GridColor), _
                  headerBackBrush = New SolidBrush(Me.gpND.HeaderBackgroundColor)


                    Dim cellPadding As Integer = CInt(Me.pCellPadding.Height)
                    strFormat.LineAlignment = StringAlignment.Center

                    ' First row: shaded header with the centred title. The next two rows put their
                    ' label on the left and their value on the right.
                    Dim cellBounds As Rectangle = New Rectangle(p.X, p.Y, CInt(mNDTextWidth + Me.pCellPadding.Width), cellH + cellPadding)

                    e.Graphics.FillRectangle(headerBackBrush, cellBounds)
                    e.Graphics.DrawRectangle(gridBrush, cellBounds)
                    strFormat.Alignment = StringAlignment.Center
                    e.Graphics.DrawString(NDText, Me.PrintFont, Brushes.Black, cellBounds, strFormat)
                    p.Y += cellBounds.Height
                    cellBounds = New Rectangle(p.X, p.Y, CInt(mNDTextWidth + Me.pCellPadding.Width), cellH + cellPadding)

                    'ND Anz
                    e.Graphics.DrawRectangle(gridBrush, cellBounds)
                    strFormat.Alignment = StringAlignment.Near
                    e.Graphics.DrawString(NDVauleStr, Me.PrintFont, Brushes.Black, cellBounds, strFormat)
                    strFormat.Alignment = StringAlignment.Far
                    e.Graphics.DrawString(NDDaysStr, Me.PrintFont, Brushes.Black, cellBounds, strFormat)


                    p.Y += cellBounds.Height
                    cellBounds = New Rectangle(p.X, p.Y, CInt(mNDTextWidth + Me.pCellPadding.Width), cellH + cellPadding)
                    'BD Anz
                    e.Graphics.DrawRectangle(gridBrush, cellBounds)
                    strFormat.Alignment = StringAlignment.Near
                    e.Graphics.DrawString(BDVauleStr, Me.PrintFont, Brushes.Black, cellBounds, strFormat)
                    strFormat.Alignment = StringAlignment.Far
                    e.Graphics.DrawString(BDDaysStr, Me.PrintFont, Brushes.Black, cellBounds, strFormat)

                    p = New Point(CInt(ActiveBounds.Left), p.Y + cellBounds.Height)

                End Using


                ' Side by side, if the grid is taller than the text box the difference is added so
                ' the next section starts below the grid. Example: grid 120 and text 60 add 60
                ' plus the 5 gap.
                Dim NDTextHalfHeight As Integer = CInt(If(blnLineBreak AndAlso Me.gpND.Size.Height > mNDTextHeight, Me.gpND.Size.Height - mNDTextHeight, 0))
                p = New Point(CInt(ActiveBounds.Left), p.Y + 5 + NDTextHalfHeight)

                Me.NDDaysPrinted = True
            End If
        End If


        'Print Buchungen
        If Not Me.gpBuchungen Is Nothing AndAlso Not Me.gpBuchungen.PrintFinished Then
            Me.gpBuchungen.PrintGrid(p, ActiveBounds, e)
            If e.HasMorePages Then Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Loads the bookings of the selected year into dgBuchungen, which is used only for printing.
    ''' Column 3 is shown with two decimals and right-aligned. Returns whether any rows exist.
    ''' </summary>
    Private Function CreateBuchungenGrid() As Boolean
        Me.dgBuchungen.DataSource = Nothing
        Using dt As DataTable = Query.Mitarbeiter.GetMA_Buchungen(Me.UserID, Me.dsYear.Selector.SelectedDate)
            If dt.HasRows Then
                Me.dgBuchungen.DataSource = dt

                Me.dgBuchungen.Columns(3).DefaultCellStyle.Format = "F2"
                Me.dgBuchungen.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Return True
            End If
        End Using

        Return False
    End Function

#End Region


    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm(True)
    End Sub

    Private Sub mickRealMinutes_Click(sender As Object, e As EventArgs) Handles mickRealMinutes.Click
    End Sub

    ''' <summary>
    ''' This option and mickDiffNegPos exclude each other. Checking one clears the other, which
    ''' raises the other handler and resets the cDiff visibility.
    ''' </summary>
    Private Sub mickRealMinutes_CheckedChanged(sender As Object, e As EventArgs) Handles mickRealMinutes.CheckedChanged
        If Me.mickRealMinutes.Checked Then Me.mickDiffNegPos.Checked = False

        Me.cDiff2.Visible = Me.mickRealMinutes.Checked
        Me.cDiff.Visible = Not Me.mickRealMinutes.Checked

        If Not Me.ATFormReloading Then CurrentUser.Settings.Monatszettel.Diff2Visible = Me.mickRealMinutes.Checked
    End Sub

    Private Sub mickDiffNegPos_Click(sender As Object, e As EventArgs) Handles mickDiffNegPos.Click
    End Sub

    Private Sub mickDiffNegPos_CheckedChanged(sender As Object, e As EventArgs) Handles mickDiffNegPos.CheckedChanged
        If Me.mickDiffNegPos.Checked Then Me.mickRealMinutes.Checked = False

        Me.cDiffNeg.Visible = Me.mickDiffNegPos.Checked
        Me.cDiffPos.Visible = Me.mickDiffNegPos.Checked
        Me.cDiff.Visible = Not Me.mickDiffNegPos.Checked

        If Not Me.ATFormReloading Then CurrentUser.Settings.Monatszettel.DiffNegPosVisible = Me.mickDiffNegPos.Checked
    End Sub

    Private Sub mickState_Click(sender As Object, e As EventArgs) Handles mickState.Click
    End Sub

    Private Sub mickState_CheckedChanged(sender As Object, e As EventArgs) Handles mickState.CheckedChanged
        If Not Me.ATFormReloading Then CurrentUser.Settings.Monatszettel.StateColors = Me.mickState.Checked
    End Sub

    Private Sub mickND_Click(sender As Object, e As EventArgs) Handles mickND.Click
    End Sub

    Private Sub mickND_CheckedChanged(sender As Object, e As EventArgs) Handles mickND.CheckedChanged
        Me.cND.Visible = Me.mickND.Checked

        If Not Me.ATFormReloading Then CurrentUser.Settings.Monatszettel.NDVisible = Me.mickND.Checked
    End Sub

    Private Sub mickKorrVisible_Click(sender As Object, e As EventArgs) Handles mickKorrVisible.Click
    End Sub

    Private Sub mickKorrVisible_CheckedChanged(sender As Object, e As EventArgs) Handles mickKorrVisible.CheckedChanged
        Me.cKorrWarn.Visible = Me.mickKorrVisible.Checked

        If Not Me.ATFormReloading Then CurrentUser.Settings.Monatszettel.KorrVisible = Me.mickKorrVisible.Checked
    End Sub

    Private Sub mickKW_Click(sender As Object, e As EventArgs) Handles mickKW.Click
    End Sub

    Private Sub mickKW_CheckedChanged(sender As Object, e As EventArgs) Handles mickKW.CheckedChanged
        Me.cKW.Visible = Me.mickKW.Checked

        If Not Me.ATFormReloading Then CurrentUser.Settings.Monatszettel.KWVisible = Me.mickKW.Checked
    End Sub

    Private Sub mickComment_Click(sender As Object, e As EventArgs) Handles mickComment.Click
    End Sub

    ''' <summary>
    ''' Unlike the other options, the column visibility is only applied here when no reload is
    ''' running.
    ''' </summary>
    Private Sub mickComment_CheckedChanged(sender As Object, e As EventArgs) Handles mickComment.CheckedChanged
        If Not Me.ATFormReloading Then
            CurrentUser.Settings.Monatszettel.ShowComments = Me.mickComment.Checked
            Me.cComment.Visible = Me.mickComment.Checked
        End If
    End Sub

    Private Sub mickVacPerDay_Click(sender As Object, e As EventArgs) Handles mickVacPerDay.Click
    End Sub

    Private Sub mickVacPerDay_CheckedChanged(sender As Object, e As EventArgs) Handles mickVacPerDay.CheckedChanged
        Me.cVacPerDay.Visible = Me.mickVacPerDay.Checked

        If Not Me.ATFormReloading Then CurrentUser.Settings.Monatszettel.VacPerDayVisible = Me.mickVacPerDay.Checked
    End Sub

    Private Sub mickSollzeiten_Click(sender As Object, e As EventArgs) Handles mickSollzeiten.Click
    End Sub

    Private Sub mickSollzeiten_CheckedChanged(sender As Object, e As EventArgs) Handles mickSollzeiten.CheckedChanged
        ' Ignored during initialization, so the column visibility is left as it is.
        If Me.IsInitializing Then
            Return
        End If

        Me.cSollZeiten.Visible = Me.mickSollzeiten.Checked

        If Not Me.ATFormReloading Then
            CurrentUser.Settings.Monatszettel.SollzeitenVisible = Me.mickSollzeiten.Checked
        End If
    End Sub

    ''' <summary>
    ''' Reloads the time sheet without the account block, then brings this form back to the front.
    ''' </summary>
    Private Sub SubformClosed(sender As Object, e As FormClosedEventArgs)
        Me.SubformShown = False
        Me.ReloadForm(False)
        Me.Activate()
    End Sub

#Region "Upper Toolbar First Row"

    Private Sub dsMonth_Click(sender As Object, e As EventArgs) Handles dsYear.Click
        'Nothing to do
    End Sub

    ''' <summary>
    ''' Normalizes any picked date to 1 January of its year, then reloads. The guard skips changes
    ''' made during a reload.
    ''' </summary>
    Private Sub dsMonth_DateChanged(sender As Object, e As EventArgs) Handles dsYear.DateChanged
        If Me.ATFormReloading Then
            Return
        End If

        dsYear.HideDropDown()

        Dim intOldYear As Integer = dsYear.Selector.SelectedDate.Year

        Me.dsYear.Selector.SelectedDate = DateSerial(intOldYear, 1, 1)

        Me.ReloadForm()
    End Sub

    Private Sub dsMonth_TextChanged(sender As Object, e As EventArgs) Handles dsYear.TextChanged
        'Nothing to do
    End Sub


    ''' <summary>
    ''' Moves one year back; arrow Left in KeyDown calls this handler too.
    ''' </summary>
    Private Sub cmdKWBack_Click(sender As Object, e As EventArgs) Handles cmdKWBack.Click
        Me.dsYear.Selector.SelectedDate = Me.dsYear.Selector.SelectedDate.AddYears(-1)
        Me.ReloadForm()
    End Sub

    Private Sub cmdKWForward_Click(sender As Object, e As EventArgs) Handles cmdKWForward.Click
        Me.dsYear.Selector.SelectedDate = Me.dsYear.Selector.SelectedDate.AddYears(1)
        Me.ReloadForm()
    End Sub

#End Region

#Region "dgAbwKonten"
    ''' <summary>
    ''' Created lazily from the rows' default font and reused for every formatted cell, so
    ''' formatting does not create a new Font each time.
    ''' </summary>
    Private KontoBoldFont As Font

    Private Sub dgAbwKonten_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgAbwKonten.CellFormatting
        Select Case e.ColumnIndex
            Case enDG_KontoBlock.Konto, enDG_KontoBlock.Saldo
                If Me.KontoBoldFont Is Nothing Then
                    Me.KontoBoldFont = New Font(Me.dgAbwKonten.RowsDefaultCellStyle.Font, Me.dgAbwKonten.RowsDefaultCellStyle.Font.Style Or FontStyle.Bold)
                End If
                e.CellStyle.Font = Me.KontoBoldFont
        End Select
    End Sub

    Private Sub dgAbwKonten_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgAbwKonten.CellContentClick
    End Sub

    Private Sub dgAbwKonten_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgAbwKonten.CellDoubleClick
        ' Placeholder rows only exist while DataSource is Nothing, so the DataSource check keeps a
        ' double-click on them from opening anything. The grid is disabled while the detail form
        ' opens, which blocks repeated double-clicks.
        If Me.dgAbwKonten.Enabled AndAlso Me.dgAbwKonten.DataSource IsNot Nothing AndAlso e.RowIndex >= 0 Then
            Me.dgAbwKonten.Enabled = False
            Using Q As New WaitCursor
                If CType(Me.dgAbwKonten.DataSource, DataTable).HasRows Then

                    ' Uses the current row's first column as the ID for the detail form. The ID,
                    ' ReadOnly flag and refresh are set after the form is opened as an MDI child.
                    Dim drv As DataRowView = CType(Me.dgAbwKonten.CurrentRow.DataBoundItem, DataRowView)
                    Dim fDetailKonto As New frmAbwKonto(Me.UserID, Me.Username, Me.CompanyID)
                    GUI.MDIParent.OpenMDIChild(fDetailKonto)
                    fDetailKonto._GrundID = CInt(drv.Item(0))
                    fDetailKonto.ReadOnly = Not Me.prv_EditRights
                    fDetailKonto.RefreshKonto()

                End If
            End Using
            Me.dgAbwKonten.Enabled = True

        End If
    End Sub

#End Region
End Class
