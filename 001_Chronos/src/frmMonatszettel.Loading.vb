' Loads and lays out one user's monthly time sheet. The constructor applies rights, saved view
' options and the starting month, and the Shown event triggers ReloadForm. ReloadForm fetches the
' day rows for the date window and adds Sunday week totals. It then runs PrepareZeittafel to fill
' derived columns and totals, appends a summary row, binds and colors the grid, and loads the fee
' panel. The account block grid loads separately on a BackgroundWorker, which is started through a
' restartable delay timer when the form is visible and directly otherwise. PrepareZeittafel resets
' and fills the class-level sums, which SetSumBlock and the summary row then read, so
' PrepareZeittafel must run before either.
Imports System.ComponentModel
Imports System.Data.SqlTypes
Imports System.Threading
Imports Base
Imports Base.Extensions
Imports Chronos.Enumerations
Imports Chronos.Query.Mitarbeiter
Imports DRATEREX

Partial Public Class frmMonatszettel
    Inherits ATFormEx


#Region "Variables..."

    ''' <summary>
    ''' Set to True by ReloadForm each time the account block is scheduled for reloading.
    ''' </summary>
    Public IsBlockReloading As Boolean = True
    ''' <summary>
    ''' ReadOnly, yet it is assigned in the constructor, which VB allows; it is False once
    ''' InitializeComponent has returned.
    ''' </summary>
    ReadOnly IsInitializing As Boolean = True

    '************************************************************************************************************
    'FlexGrid-Konto-Block
    Dim dSollSum As Double = 0
    ''' <summary>
    ''' Three sets of Soll/Ist totals, one for each SumBlockModes value: the whole month, rows dated
    ''' before today (Yesterday), and rows up to and including today (Today).
    ''' </summary>
    Dim dSollSumYesterday As Double = 0
    Dim dSollSumToday As Double = 0
    Dim dISTSum As Double = 0
    Dim dISTSumYesterday As Double = 0
    Dim dISTSumToday As Double = 0
    Dim dURLSum As Double = 0

    ''' <summary>
    ''' Sums of the negative and of the positive daily differences, kept apart so both can be shown
    ''' in the summary row.
    ''' </summary>
    Dim dISTSumNeg As Double = 0
    Dim dISTSumPos As Double = 0

    ''' <summary>
    ''' Total hours of the time spans that are marked with {1}, summed in PrepareZeittafel.
    ''' </summary>
    Dim dAllInSum As Double = 0

    ''' <summary>
    ''' Selects which of the three sum sets SetSumBlock shows; the constructor loads it from the
    ''' user's saved settings.
    ''' </summary>
    Dim prv_SumBlockMode As SumBlockModes = SumBlockModes.WholeMonth

    Dim prv_EditDays As Integer = 0
    Dim prv_UserTitle As String = String.Empty

    'Formverzögerung
    Dim Backgroundworker_ReloadAgain As Boolean = False

    ''' <summary>
    ''' Font and cell padding used for printing.
    ''' </summary>
    ReadOnly PrintFont As New Font("Verdana", 8)
    Dim pCellPadding As New SizeF(8, 4)
    Dim gpND_OnPage As Integer = 0
    Dim IsPrintCalced As Boolean = False
    Dim SubformShown As Boolean = False


#End Region

#Region "Controls..."
#End Region


    ''' <summary>
    ''' UserID is assigned before InitializeComponent, so anything that runs during component setup
    ''' can already read it.
    ''' </summary>
    Public Sub New(ByVal UID As Integer)

        MyBase.New()

        ' Every later query in this form is scoped by this UserID.
        Me.UserID = UID

        InitializeComponent()

        IsInitializing = False

        'Auto Columns
        dgZeittafel.AutoGenerateColumns = False
        ' Columns are predefined in the designer; auto-generation is disabled so binding a
        ' DataTable adds no extra columns.
        dgAbwKonten.AutoGenerateColumns = False

        'Settings
        Me.EditRights = CurrentUser.Rights.HasRightForUser(Rights.Presence.Edit, UserID) OrElse
                             CurrentUser.Rights.HasRightForUser(Rights.MonthlyReport.Edit, UserID)

        ' The number of editable days comes from the company setting together with the edit-rights
        ' flag.
        Me.EditDays = Query.Firma.mdlQuery_Firma.GetEditDays(CompanyID, prv_EditRights)

        'Prüfung ob Gebührenverwaltung aktiviert ist.
        If Settings.Settings.Companys(CompanyID).ActivateFeeGroups Then
            'check auf edit-Rechte
            Me.EditFees = EditRights OrElse (UserID = CurrentUser.UserID AndAlso CurrentUser.AllowFeeEdit)
        Else
            'Ausblenden des Tab-Panels für gebühren
            SplitContainer1.Panel2Collapsed = True
        End If

        ' Each view option menu item is initialized from the user's saved Monatszettel settings,
        ' and the dependent comment and weekly-sum columns follow their check state.
        With CurrentUser.Settings.Monatszettel
            mickRealMinutes.Checked = .Diff2Visible
            mickDiffNegPos.Checked = .DiffNegPosVisible
            mickKW.Checked = .KWVisible
            mickVacPerDay.Checked = .VacPerDayVisible
            mickSollzeiten.Checked = .SollzeitenVisible
            mickND.Checked = .NDVisible
            mickKorrVisible.Checked = .KorrVisible
            mickRememberMonth.Checked = .IsRememberMonth
            mickWarnEmptyDays.Checked = .WarnEmptyDays
            mickRemMonthPerUser.Checked = .RemMonthPerUser
            mickComment.Checked = .ShowComments
            cComment.Visible = mickComment.Checked
            mickShowOverflowRow.Checked = .ShowOverflowRow
            mickState.Checked = .StateColors
            mickSumWoche.Checked = .ShowSumWoche
            cWochSum.Visible = mickSumWoche.Checked
            miBuchungslistendruck.Checked = .BuchungslisteDrucken
            miNewPageAfterSignature.Checked = .NewPageAfterSignature
            miPrintFooterTimeStamp.Checked = .PrintFooterTimeStamp
            Me.SumBlockMode = .SumBlockMode
        End With

        ' Mirrors the saved sum mode into the matching radio button.
        Select Case SumBlockMode
            Case SumBlockModes.WholeMonth
                radWholeMonth.Checked = True
            Case SumBlockModes.UntilNow
                radUntilNow.Checked = True
            Case SumBlockModes.UntilYesterday
                radUntilYesterday.Checked = True
        End Select

        ' The default is the current month; a remembered month replaces it, and the per-user value
        ' is used only when that menu item is both available and checked.
        Dim wDate As Date = Now.ToStartOfMonth
        If mickRememberMonth.Checked AndAlso mickRemMonthPerUser.Available AndAlso mickRemMonthPerUser.Checked Then
            wDate = CurrentUser.Settings.Monatszettel.RememberMonth(UserID)
        ElseIf mickRememberMonth.Checked Then
            wDate = CurrentUser.Settings.Monatszettel.RememberMonth
        End If

        'Spalten nach Firmen-Settings anzeigen
        Dim IsConstantZTZ As Boolean = Settings.Settings.Companys(CompanyID).ShowRealTime(False)
        ' The company setting shows either the IST times column or the real times column, never
        ' both.
        cISTZeiten.Visible = Not IsConstantZTZ
        cRealTimes.Visible = IsConstantZTZ


        ' The month selector is set last, after all options and column visibility are configured.
        dsMonth.Selector.SelectedDate = wDate
    End Sub
    ''' <summary>
    ''' Applies the form colors and resets the Soll/Ist/Diff labels to zero before any data is
    ''' loaded.
    ''' </summary>
    Private Sub frmMA_Monatsreport_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        tsHeader.BackColor = ColorTable.Background.Form_Light
        tsEdit.Renderer = New ToolstripW10Renderer()
        ssFooter.BackColor = ColorTable.Background.Form_Light

        'DataGrid Lohnabzüge etc.
        dgAbwKonten.BackgroundColor = ColorTable.Background.Form_Light
        dgAbwKonten.AlternatingRowsDefaultCellStyle.BackColor = ColorTable.Background.DatagridRow_Alternating

        ' Assigns the toolstrip label to UsernameLabel.
        UsernameLabel = tslblUsername

        lblSoll.BackColor = ColorTable.Background.Label_Normal
        lblIst.BackColor = ColorTable.Background.Label_Normal
        lblDiff.BackColor = ColorTable.Background.Label_Normal
        lblBDValue.BackColor = ColorTable.Background.Label_Normal
        lblNDValue.BackColor = ColorTable.Background.Label_Normal

        lblSoll.Text = "0,00"
        lblIst.Text = "0,00"
        lblDiff.Text = "0,00"

        tslblStatus.Visible = False

    End Sub
    ''' <summary>
    ''' Refresh paints the form first, because ReloadForm blocks the UI thread; running the reload
    ''' on Shown rather than Load also means Me.Visible is True, so the account block goes through
    ''' the delay timer.
    ''' </summary>
    Private Sub frmMA_Monatsreport_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Me.Refresh()
        ReloadForm()
    End Sub

    ''' <summary>
    ''' Arrow keys without modifiers step back and forward a week through the button handlers, and
    ''' Escape closes the form; all keys are ignored while a reload is running.
    ''' </summary>
    Private Sub frmMA_Monatsreport_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If ATFormReloading = False Then
            Select Case e.Modifiers
                ' For the Keys enum, Nothing equals Keys.None, so this branch only handles keys
                ' pressed without Shift, Ctrl or Alt.
                Case Nothing
                    Select Case e.KeyCode
                        Case Keys.Left
                            cmdKWBack_Click(cmdKWBack, EventArgs.Empty)
                        Case Keys.Right
                            cmdKWForward_Click(cmdKWForward, EventArgs.Empty)
                        Case Keys.Escape
                            Me.Close()
                    End Select
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the time table for the current date window. Passing False skips the account block,
    ''' so only the day grid and the sums are refreshed.
    ''' </summary>
    Sub ReloadForm(Optional ReloadKontoBlock As Boolean = True)
        ' Navigation, refresh, print and the grid context menu are disabled, and ATFormReloading
        ' is set, so no second reload can start while this one runs.
        Using New WaitCursor
            tscmdRefresh.Enabled = False
            tscmdPrint.Enabled = False
            cmdKWForward.Enabled = False
            cmdKWBack.Enabled = False
            dsMonth.Enabled = False
            ATFormReloading = True

            cmDatagrid.Enabled = False

            ' Column 2's header shows the window's month as an abbreviated name and a two-digit
            ' year; the backslash makes the slash literal instead of the culture's date separator.
            If Not dgAbwKonten.ColumnCount < 2 Then dgAbwKonten.Columns(2).HeaderText = DateWindowStart.ToString("MMM\/yy")

            dtZeittafel = GetStundenzettel(UserID, DateWindowStart, DateWindowEnd)

            'Wochensummen verarbeiten
            If mickSumWoche.Checked Then
                ' Sunday rows are collected first, then each gets the week's total in column 17;
                ' rows without a date in column 0 are skipped.
                Dim dtSunday As New List(Of DataRow)

                For Each dayRow As DataRow In dtZeittafel.Rows
                    If IsDBNull(dayRow(0)) Then Continue For
                    If CDate(dayRow(0)).DayOfWeek = DayOfWeek.Sunday Then
                        dtSunday.Add(dayRow)
                    End If
                Next

                For Each dr As DataRow In dtSunday
                    dr(17) = GetSumWoche(UserID, CDate(dr(0)))
                Next
            End If


            If ReloadKontoBlock Then
                'Lohnabzüge/komm&geh/Feiertage
                IsBlockReloading = True
                ' When visible, the grid shows a placeholder row, and the delay timer is restarted
                ' by toggling Enabled, so quick week or month changes postpone the load until the
                ' timer finally ticks. When hidden, the worker is started at once.
                If Me.Visible Then
                    dgAbwKonten.DataSource = Nothing
                    dgAbwKonten.Rows.Clear()

                    If dgAbwKonten.RowCount = 0 Then
                        dgAbwKonten.Rows.Add("Blättert...")
                    End If

                    tDelayKontoblock.Enabled = False
                    tDelayKontoblock.Enabled = True
                Else
                    dgAbwKonten.DataSource = Nothing
                    bwKontoBlockGraceRunWorkerAsync()
                End If

                ' The cached gpBuchungen is dropped whenever the account block is reloaded.
                If gpBuchungen IsNot Nothing Then gpBuchungen = Nothing
            End If

            ' PrepareZeittafel must run before the summary row is built, because it resets and
            ' fills the sum fields used below.
            Me.PrepareZeittafel()

            ' The summary row leaves column 0 empty, so PrepareZeittafel skips it and RecolorGrid
            ' paints it with the header background. For example, Soll 160 and Ist 162.5 give a
            ' difference of 2.5 in column 13.
            Dim row As DataRow = dtZeittafel.NewRow
            row.Item(1) = "Sum. Soll"
            row.Item(2) = dSollSum 'Sum. Soll 
            row.Item(3) = "Sum. Ist/Diff"
            row.Item(4) = "Sum. Ist/Diff"
            row.Item(5) = dISTSum 'Sum. Ist 
            row.Item(13) = (dISTSum - dSollSum) 'diff Summe
            row.Item(14) = (dISTSum - dSollSum).ToTotalTimeShort  'diff Summe
            row.Item(15) = dISTSumNeg  'diff Summe
            row.Item(16) = dISTSumPos  'diff Summe

            ' The vacation total is written to the summary row only when it is negative.
            If dURLSum < 0 Then row.Item(6) = dURLSum
            dtZeittafel.Rows.Add(row)

            If Me.Visible Then
                ' RememberDGRow wraps the rebinding only while the form is visible; the first bind
                ' of a hidden form is done directly.
                Using New RememberDGRow(dgZeittafel)
                    dgZeittafel.DataSource = dtZeittafel
                End Using
            Else
                dgZeittafel.DataSource = dtZeittafel
            End If

            RecolorGrid()

            dgZeittafel.AutoResizeColumns()
            dgZeittafel.AutoResizeRows()

            ' Fee values and the night and on-call figures are loaded only when the fee panel is
            ' shown, which the constructor decides from the company's ActivateFeeGroups setting.
            If SplitContainer1.Panel2Collapsed = False Then
                Using New RememberDGRow(dgData)
                    dgData.DataSource = Query.Nachtdienst.mdlQuery_Nachtdienst.GetFeeValuesInMonth(CompanyID, UserID, dsMonth.Selector.SelectedDate)
                End Using
                Dim dt As DataTable = Query.Nachtdienst.mdlQuery_Nachtdienst.GetNdBdInMonth(CompanyID, UserID, dsMonth.Selector.SelectedDate)
                If dt.HasRows Then
                    Dim dValue As Double = dt.Rows(0).Item(0)
                    lblNDValue.Text = dValue.ToString("F0")

                    ' The singular "Tag" is used only when the value is exactly 1; every other
                    ' count, 0 included, gets "Tage".
                    lblNDValueDesc2.Text = If(dValue = 1, "Tag", "Tage")

                    dValue = dt.Rows(0).Item(1)
                    lblBDValue.Text = dValue.ToString("F2")
                End If
            End If


            ' If the account block worker is still running, the controls stay disabled here.
            If Not bwKontoBlock.IsBusy Then
                tscmdRefresh.Enabled = True
                tscmdPrint.Enabled = False
                cmdKWForward.Enabled = True
                cmdKWBack.Enabled = True
                dsMonth.Enabled = True
                cmDatagrid.Enabled = True

            End If

            ATFormReloading = False

        End Using
    End Sub

    ''' <summary>
    ''' Colors every cell according to its value and every row according to its date. Cells are
    ''' matched by casting the column index to enDG, so the grid's column order must match that
    ''' enum.
    ''' </summary>
    Private Sub RecolorGrid()
        For Each r As DataGridViewRow In dgZeittafel.Rows

            For Each c As DataGridViewCell In r.Cells
                Select Case CType(c.ColumnIndex, enDG)
                    Case enDG.Differenz
                        'Diff
                        If (c.Value IsNot Nothing) AndAlso (Not IsDBNull(c.Value)) Then
                            ' Negative differences use the negative-value color; zero and positive
                            ' values use the normal color. Null cells keep their current color.
                            If CDbl(c.Value) < 0 Then
                                c.Style.ForeColor = ColorTable.Foreground.Textbox_NegativeValues
                            Else
                                c.Style.ForeColor = ColorTable.Foreground.Textbox_Normal
                            End If
                        End If

                        ' Column 9 takes the same foreground color as the Differenz cell.
                        r.Cells(9).Style.ForeColor = c.Style.ForeColor
                    Case enDG.Soll_Summe, enDG.IST_Summe, enDG.Diff_Pos, enDG.Diff_Neg, enDG.Urlaub_Summe, enDG.Korr, enDG.WochSum
                        If (c.Value IsNot Nothing) AndAlso (Not IsDBNull(c.Value)) Then
                            If CDbl(c.Value) < 0 Then
                                c.Style.ForeColor = ColorTable.Foreground.Textbox_NegativeValues
                            Else
                                c.Style.ForeColor = ColorTable.Foreground.Textbox_Normal
                            End If
                        End If
                End Select
            Next

            Dim c1 As DataGridViewCell = r.Cells(enDG.Datum)
            If (c1.Value IsNot Nothing) AndAlso (c1.Value.ToString <> "") Then
                Dim d As Date = Convert.ToDateTime(c1.Value)
                ' Sundays and days for which GetFeiertag returns a non-empty name get a light red
                ' row background, with the date and weekday in red.
                If (d.DayOfWeek = DayOfWeek.Sunday) Or (d.GetFeiertag(False).Length > 0) Then


                    For Each c As DataGridViewCell In r.Cells
                        c.Style.BackColor = Color.FromArgb(255, 225, 225)
                    Next

                    c1.Style.ForeColor = Color.Red
                    r.Cells(enDG.Wochentag).Style.ForeColor = Color.Red
                End If
            Else
                ' Rows without a date, such as the summary row, get the header background.
                For Each c As DataGridViewCell In r.Cells
                    c.Style.BackColor = ColorTable.Background.Datagrid_HeaderCell_Light
                Next
            End If
        Next

    End Sub
    ''' <summary>
    ''' Resets all sums, then walks the day rows to fill the weekday (12) and week number (11)
    ''' columns, the difference columns (13 to 16) and the running totals. It also replaces the {1}
    ''' and {2} markers with footnote signs and sets the status text, then calls SetSumBlock.
    ''' </summary>
    Private Sub PrepareZeittafel()

        dSollSum = 0
        dSollSumYesterday = 0
        dSollSumToday = 0
        dISTSum = 0
        dISTSumYesterday = 0
        dISTSumToday = 0
        dURLSum = 0
        dISTSumNeg = 0
        dISTSumPos = 0
        dAllInSum = 0

        Dim isWarningAllInOrBezahlt As Boolean = False
        Dim isWarningZuschlagZero As Boolean = False


        For Each row As DataRow In dtZeittafel.Rows
            If IsDBNull(row.Item(0)) Then Continue For

            Dim wDateTemp As Date = Convert.ToDateTime(row.Item(0))
            row(12) = wDateTemp.ToString("ddd")
            row(11) = wDateTemp.ToWeekNumber()

            Dim dSum As Double
            ' These locals shadow the fields of the same name, so the running totals below must be
            ' written through Me.
            Dim dSollSum As Double = row.Item(2).ToString.ToDouble
            Dim dISTSum As Double = row.Item(5).ToString.ToDouble
            Dim dURLSum As Double = row.Item(6).ToString.ToDouble

            Me.dSollSum += dSollSum
            Me.dISTSum += dISTSum

            Me.dURLSum += dURLSum

            ' Rows are dated at midnight, so "< Now.Date" counts only the days before today, while
            ' "<= Now" also counts today's row. On the 10th of a month, rows 1 to 9 go to the
            ' Yesterday sums and rows 1 to 10 go to the Today sums.
            If wDateTemp < Now.Date Then
                Me.dSollSumYesterday += dSollSum
                Me.dISTSumYesterday += dISTSum
            End If
            If wDateTemp <= Now Then
                Me.dSollSumToday += dSollSum
                Me.dISTSumToday += dISTSum
            End If


            'DIFF-Zeit aus den Minuten berechnen
            If ((dSollSum = 0) AndAlso (dISTSum = 0)) Or (dSollSum - dISTSum = 0) Then
                'Verberge Diff
                row.Item(13) = DBNull.Value
                row.Item(14) = DBNull.Value

                row.Item(15) = DBNull.Value
                row.Item(16) = DBNull.Value
            Else
                dSum = dISTSum - dSollSum
                row.Item(13) = dSum
                row.Item(14) = dSum.ToTimeShort

                If dSum < 0 Then
                    row.Item(15) = dSum
                    row.Item(16) = DBNull.Value
                    Me.dISTSumNeg += dSum
                Else
                    row.Item(15) = DBNull.Value
                    row.Item(16) = dSum
                    Me.dISTSumPos += dSum
                End If
            End If

            'AllIn (immer 1) als Hinweis, dass Zeiten bezahlt sind
            If row.Item(3).ToString.Contains("{1}") Then
                ' Column 3 holds one time span per line. Characters 0 to 4 are read as the start
                ' and characters 8 to 12 as the end, so "08:00 - 12:30" adds 4.5 hours. Spans
                ' whose end is not after the start, and lines that do not parse, add nothing.
                Dim Zeiten = Split(row.Item(3).ToString, ControlChars.Lf)

                For Each Zeit In Zeiten
                    Dim tsVon As TimeSpan
                    Dim tsBis As TimeSpan
                    If TimeSpan.TryParse(Zeit.Substring(0, 5), tsVon) AndAlso
                        TimeSpan.TryParse(Zeit.Substring(8, 5), tsBis) Then

                        If tsBis > tsVon Then
                            dAllInSum += (tsBis - tsVon).TotalHours
                        End If

                    End If
                Next

                ' The markers are replaced in columns 3 and 4, and the matching footnote text is
                ' shown in the status label below.
                row.Item(3) = row.Item(3).ToString.Replace("{1}", "¹⁾")
                row.Item(4) = row.Item(4).ToString.Replace("{1}", "¹⁾")

                If Not isWarningAllInOrBezahlt Then isWarningAllInOrBezahlt = True
            End If


            If row.Item(3).ToString.Contains("{2}") Then
                row.Item(3) = row.Item(3).ToString.Replace("{2}", "²⁾")
                row.Item(4) = row.Item(4).ToString.Replace("{2}", "²⁾")

                If Not isWarningZuschlagZero Then isWarningZuschlagZero = True
            End If

        Next

        ' With both footnotes present, the status text holds two lines; with neither, the label is
        ' hidden.
        tslblStatus.Text = String.Empty
        If isWarningAllInOrBezahlt OrElse isWarningZuschlagZero Then
            tslblStatus.Visible = True

            If isWarningAllInOrBezahlt Then tslblStatus.Text = "¹⁾ Zeiten sind bereits bezahlt oder All-In"
            If isWarningZuschlagZero Then
                If isWarningAllInOrBezahlt Then tslblStatus.Text &= Environment.NewLine
                tslblStatus.Text &= "²⁾ Zeiten sind Zuschlagsbefreit"
            End If

        Else
            tslblStatus.Visible = False
        End If

        SetSumBlock()
    End Sub
    ''' <summary>
    ''' Writes the Soll, Ist and Diff labels from the sum set chosen by SumBlockMode, with two
    ''' decimals, and gives a negative Diff the negative-value color. For example, UntilYesterday
    ''' with Soll 72 and Ist 70 shows a Diff of -2.00 in that color.
    ''' </summary>
    Private Sub SetSumBlock()

        Select Case SumBlockMode
            Case SumBlockModes.UntilYesterday
                lblSoll.Text = dSollSumYesterday.ToString("F2")
                lblIst.Text = dISTSumYesterday.ToString("F2")
                lblDiff.Text = (dISTSumYesterday - dSollSumYesterday).ToString("F2")

                If (dISTSumYesterday - dSollSumYesterday) < 0 Then
                    lblDiff.ForeColor = ColorTable.Foreground.Textbox_NegativeValues
                Else
                    lblDiff.ForeColor = ColorTable.Foreground.Textbox_Normal
                End If

            Case SumBlockModes.UntilNow
                lblSoll.Text = dSollSumToday.ToString("F2")
                lblIst.Text = dISTSumToday.ToString("F2")
                lblDiff.Text = (dISTSumToday - dSollSumToday).ToString("F2")

                If (dISTSumToday - dSollSumToday) < 0 Then
                    lblDiff.ForeColor = ColorTable.Foreground.Textbox_NegativeValues
                Else
                    lblDiff.ForeColor = ColorTable.Foreground.Textbox_Normal
                End If
            Case SumBlockModes.WholeMonth
                lblSoll.Text = dSollSum.ToString("F2")
                lblIst.Text = dISTSum.ToString("F2")
                lblDiff.Text = (dISTSum - dSollSum).ToString("F2")

                If (dISTSum - dSollSum) < 0 Then
                    lblDiff.ForeColor = ColorTable.Foreground.Textbox_NegativeValues
                Else
                    lblDiff.ForeColor = ColorTable.Foreground.Textbox_Normal
                End If
        End Select

    End Sub

    ''' <summary>
    ''' If the worker is still busy, the timer stays enabled and tries again on the next tick;
    ''' otherwise it stops itself, locks the controls and starts the load.
    ''' </summary>
    Private Sub tDelayKontoblock_Tick(sender As Object, e As EventArgs) Handles tDelayKontoblock.Tick
        If bwKontoBlock.IsBusy = False Then
            Cursor.Current = Cursors.WaitCursor
            tscmdRefresh.Enabled = False
            tscmdPrint.Enabled = False
            cmdKWForward.Enabled = False
            cmdKWBack.Enabled = False
            dsMonth.Enabled = False
            cmDatagrid.Enabled = False
            tDelayKontoblock.Enabled = False

            dgAbwKonten.DataSource = Nothing
            dgAbwKonten.Rows.Clear()
            dgAbwKonten.Rows.Add("Lädt...")
            bwKontoBlockGraceRunWorkerAsync()
        End If
    End Sub
    ''' <summary>
    ''' RunWorkerAsync throws InvalidOperationException on a busy BackgroundWorker, so a request
    ''' made during a run only sets Backgroundworker_ReloadAgain.
    ''' </summary>
    Private Sub bwKontoBlockGraceRunWorkerAsync()
        If bwKontoBlock.IsBusy Then
            Backgroundworker_ReloadAgain = True
        Else
            ' The user and date window are captured in the event arguments at start time, so a
            ' later change to the window does not affect this run.
            bwKontoBlock.RunWorkerAsync(New KontoBlockEventArgs(UserID, DateWindowStart, DateWindowEnd))
        End If
    End Sub

    '******************************************************************************************************************
#Region "Background..."

    ''' <summary>
    ''' Runs on a worker thread: it first runs the automatic vacation calculation, then returns the
    ''' account block table through e.Result to the worker's completion event.
    ''' </summary>
    Private Sub bwKontoBlock_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwKontoBlock.DoWork
        Dim EvArgs As KontoBlockEventArgs = e.Argument

        'Auto-Urlaubseinträge
        Vacation.Vacation.DoAutoCalc(UserID, CompanyID)

        e.Result = GetStundenzettel_KontoBlock(EvArgs.intUID, EvArgs.StartDate, EvArgs.EndDate)
    End Sub

#End Region

End Class
