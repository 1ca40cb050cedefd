' Shows a vacation planner grid for the employees of one or more companies: one row per employee,
' one column per day or week of the chosen period, with cells colored for absences, deviations and
' cyclic replacement deviations and a detail tooltip on each. ReloadForm drives every refresh.
' NeuerUrlaubsplan rebuilds the fixed columns, the date columns and the day or month labels above
' them; FillUrlaubsplan loads the entries per company and paints each cell through
' SetCellTextAndColor; the current sort is then reapplied. Date columns keep their date range only
' in their header tooltip, which FillUrlaubsplan and the double-click handler parse back. The
' shared ATFormReloading flag stops nested reloads and setting writes while a reload runs, and the
' finished grid can be printed page by page through GridPrinter.
Imports Base, Base.ColorTable.Urlaubsplan, Chronos.GUI, Chronos.Query, Chronos.Urlaubsplan
Imports System.ComponentModel, System.Reflection, System.Text
Imports System.Drawing.Printing

Public Class frmUrlaubsplan

#Region "Properties"

    ''' <summary>
    ''' Member rows loaded in the Load handler and filtered through DefaultView.RowFilter. Columns
    ''' are read by position: 0 fg_ID, 1 company ID, 2 company name, 3 member ID, 4 and 5 name
    ''' parts, 6 ARGB user color, 7 function ID, 8 function text.
    ''' </summary>
    Private dtMemberList As New DataTable
    ''' <summary>
    ''' Last date cell the mouse entered. CellMouseEnter compares against it so the hover tip is
    ''' swapped only when the tooltip text changes. It starts as a detached cell so the first
    ''' comparison has something to read.
    ''' </summary>
    Private HoveredCell As DataGridViewCell

    ''' <summary>
    ''' Alle Funktionen des Files zum Filtern
    ''' </summary>
    Private ReadOnly dtFunktionen As DataTable

    ''' <summary>
    ''' Alle Gründe zum Auffärben (laufend)
    ''' </summary>
    Private IstGruende As Dictionary(Of GrundID, IstGrund)


    ''' <summary>
    ''' Alle Abw, Abw, Verstoesse nach User ID
    ''' </summary>
    Private ReadOnly Devs As New Dictionary(Of Integer, List(Of Deviations.DeviationLine))
    ''' <summary>
    ''' FillUrlaubsplan fills these three dictionaries with company numbers as keys, not user IDs.
    ''' It adds an entry, possibly an empty list, for every company in the member table, so lookups
    ''' by company never miss.
    ''' </summary>
    Private ReadOnly Abss As New Dictionary(Of Integer, List(Of Absences.Absence))
    Private ReadOnly RepDevs As New Dictionary(Of Integer, List(Of Deviations.RepDeviation))

    ''' <summary>
    ''' Chooses how SetCellTextAndColor paints a cell. Its status line reads "Erstellt" for
    ''' SemiTransparent and "Bestätigt" for anything else.
    ''' </summary>
    Private Enum FadeTypes
        Transparent
        SemiTransparent
        Full
    End Enum

    ''' <summary>
    ''' Matches the order of the six fixed grid columns built in NeuerUrlaubsplan. AutoTablesBeginn
    ''' (6) is the index of the first date column.
    ''' </summary>
    Public Enum enDG
        fgID
        fID
        mID
        Name
        FunktionID
        Funktion
        AutoTablesBeginn
    End Enum

    ''' <summary>
    ''' The Description texts name the sort orders that cbSort_SelectedIndexChanged maps to column
    ''' orders for GridRowComparer.
    ''' </summary>
    Private Enum enSort
        <Description("Abt, Name")>
        Abt_Name
        <Description("Name, Abt")>
        Name_Abt
    End Enum

    Public Property _FirmengruppeID As Integer
        Get
            Return prv_FirmengruppeID
        End Get
        Set(value As Integer)
            prv_FirmengruppeID = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as the current user's company group number.
    ''' </summary>
    Private prv_FirmengruppeID As Integer = CurrentUser.CompanyGroupNr


    ''' <summary>
    ''' When True, SetCellTextAndColor leaves out the absence reason and the letter shown in the
    ''' cell.
    ''' </summary>
    Private prv_IsMaskAbsences As Boolean = False
    Public Property IsMaskAbsences As Boolean
        Get
            Return prv_IsMaskAbsences
        End Get
        Set(value As Boolean)
            ' Masking can only be switched on for users without edit rights. Admins, system admins
            ' and holders of right 21 always end up with masking off, whatever value is assigned.
            Dim EditAllowed As Boolean = False

            If value Then
                EditAllowed = CurrentUser.IsAdminNow OrElse CurrentUser.IsSysAdm
                EditAllowed = EditAllowed OrElse CurrentUser.Rights.GetFullRightlist.Contains(21)
            End If

            prv_IsMaskAbsences = If(EditAllowed, False, value)

            ' The reason-letter option is hidden while masking is active, because masked cells
            ' never show a letter.
            mickAbsenceLetter.Available = Not prv_IsMaskAbsences
        End Set
    End Property

    ''' <summary>
    ''' Remembers the last accepted company filter index, so a change the edition check refuses can
    ''' be undone.
    ''' </summary>
    Private lastSelectedFirmaIndex As Integer = 0
    ''' <summary>
    ''' Set just before the refused selection is reverted, so the SelectedIndexChanged event raised
    ''' by the revert is ignored once.
    ''' </summary>
    Private selectionFirmaCancelled As Boolean = False

#End Region
    ''' <summary>
    ''' Builds the company combo list from dtMemberList: an "alle" entry with ID 0, then one entry
    ''' per run of equal company names. Duplicates are skipped only when adjacent, so this relies on
    ''' the member list being ordered by company. The combo then preselects the current CompanyId.
    ''' </summary>
    Private Function FillCB_FirmaFilter(ByRef cb As ComboBox) As DataTable
        Dim dt As New DataTable
        ' Sentinel that no real company name matches, so the first member row always adds its
        ' company.
        Dim vergleichFirma = "definitivkeinfirmenname:)"

        With dt
            .Columns.Add("ID", GetType(Integer))
            .Columns.Add("Name", GetType(String))

            .Rows.Add(0, "alle")
            For Each dr As DataRow In dtMemberList.Rows
                If dr(2).ToString <> vergleichFirma Then
                    .Rows.Add(dr(1), dr(2))
                    vergleichFirma = dr(2).ToString
                End If
            Next
        End With

        With cb
            .DisplayMember = "Name"
            .ValueMember = "ID"
            .DataSource = dt
            .SelectedValue = CompanyId
        End With

        Return dt
    End Function

    ''' <summary>
    ''' Builds the DataView filter expression from the company combo and the function text box. For
    ''' example, company 12 with text "Pfl" gives "(f_ID=12) AND (Funktion LIKE 'Pfl%')". Company 0
    ''' ("alle") and empty text add no condition.
    ''' </summary>
    Private Sub DoCompanyFilter()
        Dim strFilter = String.Empty

        If CInt(cbFirmaFilter.SelectedValue) > 0 Then
            strFilter = "(" & Query.Mitarbeiter.mdlQuery_Mitarbeiter.enGetMemberList_FG_Vac.f_ID.ToString & "=" & CInt(cbFirmaFilter.SelectedValue) & ")"
        End If

        If txtFuncFilter.Text <> String.Empty Then
            If strFilter <> String.Empty Then strFilter &= " AND "
            ' Single quotes are doubled because the text is embedded in a quoted DataView
            ' expression literal. The trailing % makes it a prefix match.
            strFilter &= "(" & Query.Mitarbeiter.mdlQuery_Mitarbeiter.enGetMemberList_FG_Vac.Funktion.ToString & " LIKE '" & txtFuncFilter.Text.Replace("'", "''") & "%')"
        End If

        dtMemberList.DefaultView.RowFilter = strFilter
    End Sub

    ''' <summary>
    ''' Rebuilds the grid columns for the selected period and unit and recreates the header labels
    ''' above them. It must run before FillUrlaubsplan, which reads each date column's header
    ''' tooltip to know which dates the column covers.
    ''' </summary>
    Private Sub NeuerUrlaubsplan()

        'remove Headerlabels
        Dim LZ As Integer = pUrlaubsplan.Controls.Count - 1
        ' Runs backwards because disposing a label removes it from pUrlaubsplan.Controls and
        ' shifts the later indexes down.
        For i As Integer = LZ To 0 Step -1
            Dim currentControl As Control = pUrlaubsplan.Controls(i)
            If currentControl.Name = "lblHeader" Then
                currentControl.Dispose()
            End If
        Next

        dgUrlaubsplan.Columns.Clear()

        'Grid initialisieren
        Dim FGCellColor As Color = Base.ColorTable.Background.Datagrid_HeaderCell_Dark
        Dim FGCellColorLight As Color = Base.ColorTable.Background.Datagrid_HeaderCell_Light
        Dim AlterFG As Color = FGCellColor

        With dgUrlaubsplan
            .Columns.Add("cfg_ID", "fg_ID")
            .Columns("cfg_ID").Visible = False
            .Columns.Add("cf_ID", "f_ID")
            .Columns("cf_ID").Visible = False
            .Columns.Add("cm_ID", "m_ID")
            .Columns("cm_ID").Visible = False
            .Columns.Add("cMAName", "MA Name")
            .Columns("cMAName").HeaderCell.Style.Font = New Font("Verdana", 10)
            .Columns("cMAName").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("cMAName").MinimumWidth = 175
            .Columns("cMAName").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns.Add("cfu_ID", "fu_ID")
            .Columns("cfu_ID").Visible = False
            .Columns.Add("cFunktion", "Funktion")
            .Columns("cFunktion").Width = 110
            .Columns("cFunktion").DefaultCellStyle.Font = New Font("Tahoma", 10)
            .Columns("cFunktion").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("cFunktion").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("cFunktion").DividerWidth = 1
        End With

        Dim GridStart = tsdpPeriod.Selector.StartDate.Date
        ' The end is made exclusive so the last selected day is counted. For example, the 1st to
        ' the 31st gives 31 days.
        Dim GridEnd = tsdpPeriod.Selector.EndDate.Date.AddDays(1)

        Dim Elements = 0

        Select Case cbUnit.Text
            Case "Tag"
                Elements = DateDiff(DateInterval.Day, GridStart.Date, GridEnd.Date)
            Case "Woche"
                ' Week count is the day span divided by 7 and rounded. For example, 28 days gives
                ' 4 columns.
                Elements = Math.Round(DateDiff(DateInterval.Day, GridStart.Date, GridEnd.Date) / 7)
        End Select

        '&-1, da noch dazu gerechnet wird (*)
        Elements -= 1

        ' WeekDay is the date of the column being built. The width pass below only reads it, and
        ' the column loop advances it one day or one week per column.
        Dim WeekDay As Date = GridStart.Date
        Dim AlterMonat As Integer = WeekDay.Month
        Dim TablesHeader As Integer = 1

        Dim ColumnWidth As Integer

        Dim HeaderFont As New Font("Segoe UI", 7)

        ' First pass: measures every header text that will be shown so all date columns get the
        ' same width, that of the widest text plus 3 pixels. With an unknown unit nothing is
        ' measured and the width stays at 4.
        For c = 0 To Elements

            Dim currentlyMeasuredText As String

            Select Case cbUnit.Text
                Case "Tag"
                    currentlyMeasuredText = WeekDay.AddDays(c).ToString("dd.MM.")
                Case "Woche"
                    currentlyMeasuredText = WeekDay.AddDays(7 * c).ToWeekNumber.ToString
                Case Else
                    Continue For
            End Select

            Dim sizeOfCurrentlyMesuredText As SizeF = Base.Extensions.MeasureString(currentlyMeasuredText, HeaderFont)

            ColumnWidth = Math.Max(ColumnWidth, CInt(sizeOfCurrentlyMesuredText.Width) - 1)

        Next


        ColumnWidth += 4

        For dg As Integer = 0 To Elements

            Dim cUrlaubsplanAuto As New DataGridViewTextBoxColumn()

            With cUrlaubsplanAuto
                .Name = "cColumn_" & dg
                .SortMode = DataGridViewColumnSortMode.NotSortable

                ' Needed so the custom header BackColor set below is used instead of the system
                ' header style.
                dgUrlaubsplan.EnableHeadersVisualStyles = False

                Select Case cbUnit.Text
                    Case "Tag"

                        .HeaderCell.Style.Font = HeaderFont
                        .Width = ColumnWidth
                        .HeaderCell.Style.BackColor = FGCellColor
                        .HeaderCell.ToolTipText = WeekDay.ToString("dd.MM.yyyy")
                        .HeaderText = WeekDay.ToString("dd.MM.")

                        'colorchange for day
                        If FGCellColor = AlterFG Then
                            FGCellColor = FGCellColorLight
                        Else
                            FGCellColor = AlterFG
                        End If

                        ' TablesHeader alternates between 1 and 2, so from the second column on,
                        ' each column creates the weekday label for the previous day. That column
                        ' is the grid's last one at this moment, which is where MakeHeaderLabel
                        ' places the label. The final day is labeled after the loop.
                        If TablesHeader = 2 Then
                            MakeHeaderLabel(WeekDay.AddDays(-1))
                            TablesHeader = 1
                        End If
                        TablesHeader += 1
                        WeekDay = WeekDay.AddDays(1)

                    Case "Woche"
                        .HeaderCell.Style.Font = HeaderFont
                        .Width = ColumnWidth

                        .HeaderText = WeekDay.ToWeekNumber.ToString

                        ' Days from WeekDay up to and including the coming Sunday. Monday maps to
                        ' 1 and Sunday to 7, so a Wednesday gives 8 - 3 = 5, a tooltip of
                        ' Wednesday to Sunday, and WeekDay then moves to the next Monday.
                        Dim ret As Integer = 8 - ((WeekDay.DayOfWeek + 6) Mod 7 + 1)


                        ' This "start - end" tooltip is the format that FillUrlaubsplan and the
                        ' double-click handler split on "-".
                        .HeaderCell.ToolTipText = WeekDay & " - " & WeekDay.AddDays(ret - 1)
                        WeekDay = WeekDay.AddDays(ret)

                        .HeaderCell.Style.BackColor = FGCellColor

                        ' WeekDay has already moved to the next week's Monday here. A month change
                        ' flips the header color, draws a divider after this week and restarts the
                        ' label counter, so the month label goes up a few columns later.
                        If WeekDay.Month <> AlterMonat Then

                            If FGCellColor = AlterFG Then
                                FGCellColor = FGCellColorLight
                            Else
                                FGCellColor = AlterFG
                            End If
                            AlterMonat = WeekDay.Month
                            TablesHeader = 0
                            cUrlaubsplanAuto.DividerWidth = 1
                        End If

                        If TablesHeader = 2 Then MakeHeaderLabel(WeekDay)
                        TablesHeader += 1
                End Select


                dgUrlaubsplan.Columns.Add(cUrlaubsplanAuto)

            End With
        Next

        Select Case cbUnit.Text
            Case "Tag"
                ' WeekDay is one day past the last column after the loop. This step goes back to
                ' the last day, restyles its column and adds the weekday label the loop did not
                ' create.
                WeekDay = WeekDay.AddDays(-1)
                With dgUrlaubsplan.Columns(dgUrlaubsplan.Columns.Count - 1)
                    .HeaderCell.Style.Font = New Font("Verdana", 7)
                    .Width = 41
                    .HeaderCell.Style.BackColor = FGCellColor
                    .HeaderCell.ToolTipText = WeekDay.ToShortDateString
                    .HeaderText = WeekDay.ToString("dd.MM.")
                End With

                If FGCellColor = AlterFG Then
                    FGCellColor = FGCellColorLight
                Else
                    FGCellColor = AlterFG
                End If

                MakeHeaderLabel(WeekDay)
        End Select
    End Sub

    ''' <summary>
    ''' Paints the member rows for the columns built by NeuerUrlaubsplan. It applies the current
    ''' filter, loads absences and, if enabled, deviations per company, then adds a company header
    ''' row and one row per member. Each date cell is checked against every entry of that member's
    ''' company.
    ''' </summary>
    Private Sub FillUrlaubsplan()


        DoCompanyFilter()

        Dim CompanyList As List(Of Integer) = New List(Of Integer)

        ' DefaultView.Table is the unfiltered table, so data is loaded for every company in the
        ' member list, not just the filtered one.
        For Each dr As DataRow In dtMemberList.DefaultView.Table.Rows
            If Not CompanyList.Contains(CInt(dr(1))) Then
                CompanyList.Add(CInt(dr(1)))
            End If
        Next

        Devs.Clear()
        Abss.Clear()
        RepDevs.Clear()

        For Each FirmenNr As Integer In CompanyList
            Abss.Add(FirmenNr, Absences.Absences.GetByCompanyId(FirmenNr, tsdpPeriod.Selector.StartDate.Date, tsdpPeriod.Selector.EndDate.Date))

            If mickShowDeviations.Checked Then
                Devs.Add(FirmenNr, Query.Turnus.mdlQuery_Turnus.GetDeviationsBetweenDatesCompany(FirmenNr, tsdpPeriod.Selector.StartDate.Date, tsdpPeriod.Selector.EndDate.Date, 0))
                RepDevs.Add(FirmenNr, Deviation_Rep.mdlQuery_Deviation_Rep.GetDeviation_Rep_BetweenDatesCompany(FirmenNr, tsdpPeriod.Selector.StartDate.Date, tsdpPeriod.Selector.EndDate.Date, 0))
            Else
                ' Empty lists keep the Devs(aid) and RepDevs(aid) lookups below valid when
                ' deviations are not shown.
                Devs.Add(FirmenNr, New List(Of Deviations.DeviationLine))
                RepDevs.Add(FirmenNr, New List(Of Deviations.RepDeviation))
            End If
        Next

        Dim aid As Integer = 0

        ' ToTable returns only the rows passing the current RowFilter, in view order. A new
        ' company value starts a new block.
        For Each dr As DataRow In dtMemberList.DefaultView.ToTable.Rows

            Dim userColor As Color = Color.FromArgb(CInt(dr(6)))

            If aid <> DirectCast(dr(1), Integer) Then
                aid = DirectCast(dr(1), Integer)

                ' The company header row stores the company ID minus 0.5 in the f_ID column, a
                ' value just below that of its members. The two sort comparers start with columns
                ' 0 and 1, so the header row stays apart from, and ahead of, its company's rows.
                dgUrlaubsplan.Rows.Add(dr(0), DirectCast(dr(1), Integer) - 0.5, 0, dr(2))

                dgUrlaubsplan.Rows(dgUrlaubsplan.RowCount - 1).Cells(3).Style.Font = New Font("Verdana", 9, FontStyle.Bold)
                dgUrlaubsplan.Rows(dgUrlaubsplan.RowCount - 1).DefaultCellStyle.BackColor = Color.LightGoldenrodYellow
            End If
            Dim x As String = dr(4).ToString & " " & dr(5).ToString

            dgUrlaubsplan.Rows.Add(CInt(dr(0)), CDbl(dr(1)), CInt(dr(3)), x, CInt(dr(7)), dr(8).ToString)


            ' Starts at column 6, the first date column. The covered date range is recovered from
            ' the header tooltip: a single date for day columns, "start - end" for week columns.
            For count As Integer = 6 To dgUrlaubsplan.Columns.Count - 1


                Dim c As DataGridViewCell = dgUrlaubsplan.Rows(dgUrlaubsplan.RowCount - 1).Cells(count)
                Dim ToolTipText As String = dgUrlaubsplan.Columns(count).HeaderCell.ToolTipText

                Dim TTBeginn As DateTime
                Dim TTEnde As DateTime

                If ToolTipText.IndexOf("-") > 0 Then
                    Dim s = Split(ToolTipText, "-")
                    TTBeginn = Convert.ToDateTime(s(0).Trim)
                    TTEnde = Convert.ToDateTime(s(1).Trim)
                Else
                    TTBeginn = Convert.ToDateTime(ToolTipText.Trim)
                    TTEnde = TTBeginn
                End If

                Dim dgLine As Chronos.Deviations.DeviationLine

                ' Several entries can hit the same cell. Each match overwrites the cell color and
                ' appends to the tooltip, so deviations are painted first, then absences, then
                ' replacement deviations, and the last match decides the color.
                For Each dgLine In Devs(aid)
                    If mickShowVacationsOnly.Checked Then
                        If dgLine.AbsenceID <> GrundID.Urlaub Then
                            Continue For
                        End If
                    End If


                    If dgLine.UserId = CInt(dr(3)) Then
                        If dgLine.AbsenceID > 0 Then
                            If dgLine.IsBetweenDates(TTBeginn, TTEnde) Then
                                ' Deviation states not listed here, such as ChefAbgelehnt, leave
                                ' the cell untouched. New or created entries are drawn faded and
                                ' confirmed or booked ones in full color.
                                Select Case dgLine.State
                                    Case Chronos.Deviations.DeviationState.Neu, Chronos.Deviations.DeviationState.Erstellt
                                        SetCellTextAndColor(c, FadeTypes.SemiTransparent, "TURNUSABWEICHUNG", x, dgLine.AbsenceID, dgLine.Day + dgLine.Begin, dgLine.Day + dgLine.End, dgLine.UserConfirmed, userColor)
                                    Case Chronos.Deviations.DeviationState.ChefBestaetigt, Chronos.Deviations.DeviationState.UserDelRequest, Chronos.Deviations.DeviationState.Gebucht
                                        SetCellTextAndColor(c, FadeTypes.Full, "TURNUSABWEICHUNG", x, dgLine.AbsenceID, dgLine.Day + dgLine.Begin, dgLine.Day + dgLine.End, dgLine.UserConfirmed, userColor)
                                End Select
                            End If
                        End If
                    End If
                Next

                For Each objAbsence As Absences.Absence In Abss(aid)
                    If mickShowVacationsOnly.Checked Then
                        If objAbsence.AbsenceID <> GrundID.Urlaub Then
                            Continue For
                        End If
                    End If


                    If objAbsence.UserID = CInt(dr(3)) Then

                        If objAbsence.IsBetweenDates(TTBeginn, TTEnde) Then

                            Select Case objAbsence.Status

                                Case Chronos.Absences.AbsenceState.Erstellt
                                    SetCellTextAndColor(c, FadeTypes.SemiTransparent, "ABWESENHEIT", x, objAbsence.AbsenceID, objAbsence.Begin, objAbsence.End, objAbsence.UserConfirmed, userColor)

                                Case Chronos.Absences.AbsenceState.ChefBestaetigt, Chronos.Absences.AbsenceState.UserDelRequest, Chronos.Absences.AbsenceState.Gebucht
                                    SetCellTextAndColor(c, FadeTypes.Full, "ABWESENHEIT", x, objAbsence.AbsenceID, objAbsence.Begin, objAbsence.End, objAbsence.UserConfirmed, userColor)

                            End Select
                        End If
                    End If
                Next

                'Replacement Verstoesse
                ' z.B: die Abweichung ist eigentlich ein Samstag und der Mittwoch ist "frei"
                For Each rasr As Chronos.Deviations.RepDeviation In RepDevs(aid)


                    ' Rejected replacement deviations are skipped entirely. The others are checked
                    ' line by line.
                    If rasr.UserID = CInt(dr(3)) AndAlso rasr.State <> Deviations.DeviationState.ChefAbgelehnt AndAlso rasr.IsBetweenDates(TTBeginn, TTEnde) Then

                        For Each CurrentLine As Chronos.Deviations.RepDeviationLine In rasr.Lines
                            If mickShowVacationsOnly.Checked Then
                                If CurrentLine.AbsenceID = GrundID.Urlaub Then
                                Else
                                    Continue For
                                End If
                            End If

                            If CInt(CurrentLine.AbsenceID) > 0 Then

                                ' A replacement line's Begin and End are offsets added to the
                                ' first date on which the cyclic deviation falls inside this
                                ' column's range.
                                Dim OriginalDeviationStart As Date = rasr.FirstOccurenceBetweenDates(TTBeginn, TTEnde)

                                Select Case rasr.State
                                    Case Chronos.Deviations.DeviationState.Neu, Chronos.Deviations.DeviationState.Erstellt
                                        SetCellTextAndColor(c, FadeTypes.SemiTransparent, "ZYKLISCHE TURNUSABWEICHUNG", x, CurrentLine.AbsenceID, OriginalDeviationStart + CurrentLine.Begin, OriginalDeviationStart + CurrentLine.End, rasr.UserConfirmed, userColor)
                                    Case Chronos.Deviations.DeviationState.ChefBestaetigt, Chronos.Deviations.DeviationState.UserDelRequest, Chronos.Deviations.DeviationState.Gebucht
                                        SetCellTextAndColor(c, FadeTypes.Full, "ZYKLISCHE TURNUSABWEICHUNG", x, CurrentLine.AbsenceID, OriginalDeviationStart + CurrentLine.Begin, OriginalDeviationStart + CurrentLine.End, rasr.UserConfirmed, userColor)
                                End Select
                            End If
                        Next
                    End If
                Next
            Next
        Next
        ' Sizes the grid to exactly the header plus all rows, assuming every row is as tall as the
        ' first, so the surrounding panel scrolls instead of the grid.
        If dgUrlaubsplan.RowCount > 0 Then _
            dgUrlaubsplan.Size = New Size(dgUrlaubsplan.Size.Width, dgUrlaubsplan.Columns(0).HeaderCell.Size.Height + dgUrlaubsplan.Rows(0).Height * dgUrlaubsplan.RowCount + 2)
    End Sub

    ''' <summary>
    ''' Paints one cell and adds one entry block to its tooltip. The color is the user color if that
    ''' option is selected, otherwise the reason's configured color, and red if the reason is
    ''' unknown. Callers pass the entry's UserConfirmed value as Erstellt.
    ''' </summary>
    Private Sub SetCellTextAndColor(cell As DataGridViewCell, FadeType As FadeTypes, Title As String, Name As String, AbwId As GrundID, Beginn As Date, Ende As Date, Erstellt As Date, userColor As Color)

        Dim CellColor As Color = Color.Red

        If radColorUser.Checked Then
            CellColor = userColor
        ElseIf IstGruende.ContainsKey(AbwId) Then
            CellColor = IstGruende(AbwId).Farbe
        End If


        Select Case FadeType
            Case FadeTypes.Full
                cell.Style.BackColor = CellColor
            Case FadeTypes.SemiTransparent
                ' The semi-transparent shade comes from combining the color with white through
                ' CombineTwice.
                cell.Style.BackColor = CellColor.CombineTwice(Color.White)
            Case FadeTypes.Transparent
                cell.Style.BackColor = Color.White
        End Select


        Dim sb As New StringBuilder
        ' The first entry on a cell starts the tooltip with the member name. Further entries are
        ' appended after a blank line, so one cell can list several entries.
        If String.IsNullOrEmpty(cell.ToolTipText) Then
            sb.AppendLine("Name:     " & Name)
        Else
            sb.AppendLine(cell.ToolTipText)
        End If

        sb.AppendLine("")
        sb.AppendLine(Title)


        If IsMaskAbsences = False Then
            sb.AppendLine("Grund:    " & AbwId.ToString)

            If mickAbsenceLetter.Checked Then
                ' The cell text is the first letter of the reason's enum name, only when masking
                ' is off and the letter option is checked.
                cell.Value = AbwId.ToString.Substring(0, 1)
            End If
        End If


        If Beginn = Beginn.ToStartOfDay Then
            sb.AppendLine("Beginn:   " & Beginn)
        Else
            sb.AppendLine("Beginn:   " & Beginn.ToShortDateString & " " & Beginn.ToShortTimeString)
        End If

        If Ende = Ende.ToStartOfDay Then
            sb.AppendLine("Ende:     " & Ende)
        Else
            sb.AppendLine("Ende:     " & Ende.ToShortDateString & " " & Ende.ToShortTimeString)
        End If

        Dim TS As TimeSpan
        Dim Val As Double

        ' Midnight on both ends marks whole days and counts End inclusively: from 3 June 00:00 to
        ' 5 June 00:00 gives 3 days. Other spans are measured exactly in hours.
        If Beginn = Beginn.ToStartOfDay AndAlso Ende = Ende.ToStartOfDay Then
            TS = (Ende.AddDays(1) - Beginn)
            Val = Math.Round(TS.TotalDays, 2)
        Else
            TS = Ende - Beginn
            Val = Math.Round(TS.TotalHours, 2)
        End If

        Dim GrundText As String

        ' The unit is picked from the span, not from the branch above. For example, 08:00 to 12:00
        ' gives "4 Stunden", and a timed span longer than a day is switched back to days.
        If TS.TotalHours = 1 Then
            GrundText = "Stunde"
        ElseIf TS.TotalDays < 1 Then
            GrundText = "Stunden"
            Val = Math.Round(TS.TotalHours, 2)
        ElseIf TS.TotalDays = 1 Then
            GrundText = "Tag"
            Val = Math.Round(TS.TotalDays, 2)
        Else
            GrundText = "Tage"
            Val = Math.Round(TS.TotalDays, 2)
        End If

        sb.AppendLine("Dauer:    " & Val & " " & GrundText)
        sb.AppendLine("Status:   " & If(FadeType = FadeTypes.SemiTransparent, "Erstellt", "Bestätigt"))
        sb.AppendLine("Erstellt: " & Erstellt.ToShortDateString & " " & Erstellt.ToShortTimeString)

        cell.ToolTipText = sb.ToString.TrimEnd

    End Sub

    ''' <summary>
    ''' Adds one label above the grid, placed over the grid's last column as it stands when called:
    ''' the weekday, with any holiday name, for days, or the month name for weeks. The name
    ''' "lblHeader" lets NeuerUrlaubsplan find and remove it on the next rebuild.
    ''' </summary>
    Private Sub MakeHeaderLabel(CurrentDate As Date)
        Dim HeaderLabel = New Label

        pUrlaubsplan.Controls.Add(HeaderLabel)
        With HeaderLabel

            .Name = "lblHeader"
            .Font = New Font("tahoma", 9)
            .TextAlign = ContentAlignment.BottomLeft

            Select Case cbUnit.Text
                Case "Tag"
                    .Text = CurrentDate.ToString("ddd")

                    Dim Feiertag As String = CurrentDate.GetFeiertag(True)

                    ' Holidays and Sundays are shown in red; a holiday's name goes on a line above
                    ' the weekday.
                    If Feiertag.Length > 0 Then
                        .ForeColor = Color.Red
                        .Text = Feiertag & Environment.NewLine & .Text

                    ElseIf CurrentDate.DayOfWeek = DayOfWeek.Sunday Then
                        .ForeColor = Color.Red
                    End If

                Case "Woche"
                    ' The leading newline gives month labels the same two-line height as holiday
                    ' day labels.
                    .Text = Environment.NewLine & CurrentDate.ToString("MMMM")
            End Select
            .AutoSize = True
            ' Row index -1 returns the header cell's on-screen rectangle, so the label starts at
            ' that column's left edge. It is lifted above the grid by its own height plus 4
            ' pixels.
            Dim Rec = dgUrlaubsplan.GetCellDisplayRectangle(dgUrlaubsplan.Columns.Count - 1, -1, True)

            Dim DrawTextFrom = New Point(Rec.Left, dgUrlaubsplan.Location.Y)
            DrawTextFrom.Y -= .Size.Height + 4
            .Location = DrawTextFrom
            .Show()
            .BringToFront()
        End With
    End Sub

    ''' <summary>
    ''' mdlPlanAnsicht updates the period selector and the week label for the sender. The grid is
    ''' reloaded only outside a running reload, so changes made during a reload do not start a
    ''' second one.
    ''' </summary>
    Private Sub ChangeShownTimePeriod(ByVal sender As Object)
        mdlPlanAnsicht.ChangeShownTimePeriod(sender, cbUnit, tsdpPeriod, lblKW)

        If Not ATFormReloading Then ReloadForm()
    End Sub

    Private Sub frmUrlaubsplan_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Me.BackColor = ColorTable.Background.Form_Light
        tsHeader.BackColor = ColorTable.Background.Form_Light

        UsernameLabel = tslblUsername


        HoveredCell = New DataGridViewTextBoxCell


        ' Setting the unit and sort combos here raises their change handlers, which check
        ' ATFormReloading before reloading or saving settings.
        cbUnit.SelectedIndex = CurrentUser.Settings.Urlaubsplan.Unit

        FillCB_Sort(cbSort, enSort.Abt_Name, CurrentUser.Settings.Urlaubsplan.Sort)
        IstGruende = Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetIstGruendeAsDictionary(CompanyId)

        mickAbsenceLetter.Checked = CurrentUser.Settings.Urlaubsplan.AbsenceLetter
        mickShowDeviations.Checked = CurrentUser.Settings.Urlaubsplan.ShowDeviations
        mickShowVacationsOnly.Checked = CurrentUser.Settings.Urlaubsplan.ShowVacationsOnly
        tsdpPeriod.Selector.StartDate = Now.Date.ToStartOfWeek

        ' Assigned through the property so its edit-rights check and the visibility of the letter
        ' option apply.
        IsMaskAbsences = Settings.Companys(CompanyId).MaskAbsences


        Select Case Settings.Companys(CompanyId).ActivatePartnerLinkVacPlanner

            Case Chronos.Settings.CompanySettings.PartnerLinkRights.Everyone
                lblFirmaFilter.Visible = True
                cbFirmaFilter.Visible = True

            Case Chronos.Settings.CompanySettings.PartnerLinkRights.OnlyAdmins
                lblFirmaFilter.Visible = CurrentUser.IsAdminNow
                cbFirmaFilter.Visible = CurrentUser.IsAdminNow

            Case Chronos.Settings.CompanySettings.PartnerLinkRights.Noone
                lblFirmaFilter.Visible = False
                cbFirmaFilter.Visible = False

        End Select

        ChangeShownTimePeriod(Me)

        ' The member list is loaded only here, after the period change. The Shown handler then
        ' clears ATFormReloading and runs the reload that builds the grid from it.
        dtMemberList = Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetMemberList_FG_Vac(CompanyId)
        FillCB_FirmaFilter(cbFirmaFilter)
        ' Fewer than three items means "alle" plus at most one company, which leaves nothing to
        ' choose, so the filter stays hidden.
        If cbFirmaFilter.Items.Count < 3 Then
            lblFirmaFilter.Visible = False
            cbFirmaFilter.Visible = False
        End If
    End Sub

    Private Sub frmUrlaubsplan_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        ' Fits the header row to the unit combo's height including its margins.
        tlpHeader.Height = cbUnit.Height + cbUnit.Margin.Top + cbUnit.Margin.Bottom

        Refresh()

        ATFormReloading = False
        ReloadForm()

    End Sub

    ''' <summary>
    ''' Single entry point for rebuilding the grid. The flag makes nested calls return at once, for
    ''' example from handlers fired while the grid is rebuilt. Refresh and period selection stay
    ''' disabled until the Finally block re-enables them and clears the flag.
    ''' </summary>
    Private Sub ReloadForm()
        Try
            If ATFormReloading Then Exit Sub
            Using New WaitCursor
                ATFormReloading = True
                tscmdRefresh.Enabled = False
                tsdpPeriod.Enabled = False

                NeuerUrlaubsplan()
                FillUrlaubsplan()
                ' Reapplies the chosen sort, because FillUrlaubsplan adds rows in member-list
                ' order.
                cbSort_SelectedIndexChanged(cbSort, New EventArgs)

            End Using

        Catch ex1 As InvalidOperationException
            If dgUrlaubsplan.ColumnCount = 0 Then
            End If
        Catch ex As Exception
            ShowMessage.Exception(ex, "Fehler beim Laden des Urlaubsplans")
        Finally
            tscmdRefresh.Enabled = True
            tsdpPeriod.Enabled = True
            ATFormReloading = False
        End Try
    End Sub

    Private Sub cmdKW_Click(sender As Object, e As EventArgs) Handles cmdKWBack.Click, cmdKWForward.Click
        ChangeShownTimePeriod(sender)
    End Sub

    Private Sub cbUnit_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cbUnit.SelectedIndexChanged

        ' Index 0 is the day unit, whose period is picked by month; index 1 is the week unit,
        ' picked by week.
        Select Case cbUnit.SelectedIndex
            Case 0 : tsdpPeriod.Selector.SelectionMode = DRATEREX.DateRangeSelector.MonthViewSelection.Month
            Case 1 : tsdpPeriod.Selector.SelectionMode = DRATEREX.DateRangeSelector.MonthViewSelection.Week
        End Select

        If Not ATFormReloading Then
            CurrentUser.Settings.Urlaubsplan.Unit = cbUnit.SelectedIndex
            ChangeShownTimePeriod(sender)
        End If

    End Sub

    Private Sub tsdpPeriod_DateChanged(sender As Object, e As EventArgs) Handles tsdpPeriod.DateChanged
        tsdpPeriod.HideDropDown()
        ChangeShownTimePeriod(sender)
    End Sub

    Private Sub dgUrlaubsplan_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgUrlaubsplan.CellClick
    End Sub

    Private Sub dgUrlaubsplan_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgUrlaubsplan.CellDoubleClick

        ' The fixed columns have no header tooltip, so only date columns react.
        If dgUrlaubsplan.Columns(e.ColumnIndex).HeaderCell.ToolTipText = "" Then
            Exit Sub
        End If

        Select Case cbUnit.Text
            Case "Tag"
                ' In day view the absence form opens for the form's UserID and CompanyId, not for
                ' the clicked row.
                Dim x As New frmAbwesenheit
                x.UserID = UserID
                x.CompanyId = CompanyId
                MDIParent.OpenMDIChild(CType(x, Form))

            Case "Woche"
                ' In week view a double click drills down to day view, starting at the first date
                ' of the clicked week.
                Dim sl() As String = Split(dgUrlaubsplan.Columns(e.ColumnIndex).HeaderCell.ToolTipText, "-")
                cbUnit.SelectedIndex = 0
                tsdpPeriod.Selector.StartDate = Convert.ToDateTime(sl(0).Trim)
                ChangeShownTimePeriod(Me)


        End Select
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Sub tscmdNeu_Click(sender As Object, e As EventArgs) Handles tscmdNeu.Click


        ' Opens the editor for a new entry (ID 0) and reloads only if it was confirmed with OK.
        Dim x As New frmAbwesenheitEdit(0, UserID, Username, CompanyId)
        If x.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ReloadForm()
        End If
        x.Dispose()
    End Sub

    Private Sub mickAbsenceLetter_Click(sender As Object, e As EventArgs) Handles mickAbsenceLetter.Click

    End Sub

    ''' <summary>
    ''' The three option handlers below share one pattern: reload with the new option, then store it
    ''' in the user settings. Changes made during a reload are neither reloaded nor saved.
    ''' </summary>
    Private Sub mickAbsenceLetter_CheckedChanged(sender As Object, e As EventArgs) Handles mickAbsenceLetter.CheckedChanged
        If Not ATFormReloading Then
            ReloadForm()

            CurrentUser.Settings.Urlaubsplan.AbsenceLetter = mickAbsenceLetter.Checked

        End If
    End Sub

    Private Sub mickShowDeviations_Click(sender As Object, e As EventArgs) Handles mickShowDeviations.Click

    End Sub

    Private Sub mickShowDeviations_CheckedChanged(sender As Object, e As EventArgs) Handles mickShowDeviations.CheckedChanged
        If Not ATFormReloading Then
            ReloadForm()

            CurrentUser.Settings.Urlaubsplan.ShowDeviations = mickShowDeviations.Checked

        End If


    End Sub

    Private Sub mickShowVacationsOnly_Click(sender As Object, e As EventArgs) Handles mickShowVacationsOnly.Click

    End Sub

    Private Sub mickShowVacationsOnly_CheckedChanged(sender As Object, e As EventArgs) Handles mickShowVacationsOnly.CheckedChanged
        If Not ATFormReloading Then
            ReloadForm()

            CurrentUser.Settings.Urlaubsplan.ShowVacationsOnly = mickShowVacationsOnly.Checked

        End If
    End Sub

    Private Sub cbFirmaFilter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbFirmaFilter.SelectedIndexChanged

        If Not ATFormReloading Then
            If selectionFirmaCancelled Then
                selectionFirmaCancelled = False
            Else
                ' A real change of company needs the Enterprise edition. Otherwise the old index
                ' is restored, and the flag makes the event that restoring raises skip this check.
                If cbFirmaFilter.SelectedIndex <> lastSelectedFirmaIndex Then
                    If Edition.Check(SoftwareEdition.Enterprise, "") Then
                        ReloadForm()
                    Else
                        selectionFirmaCancelled = True
                        cbFirmaFilter.SelectedIndex = lastSelectedFirmaIndex
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
        End If

        ' Reached on an accepted change and on any change during a reload, so the stored index
        ' always follows the last accepted selection.
        lastSelectedFirmaIndex = cbFirmaFilter.SelectedIndex


    End Sub

    Private Sub dgUrlaubsplan_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgUrlaubsplan.CellContentClick

    End Sub

    ''' <summary>
    ''' Shows the cell's tooltip through HoverTip for date cells of data rows. Moving across cells
    ''' with identical text, such as the days of one long absence, keeps the current tip instead of
    ''' reattaching it.
    ''' </summary>
    Private Sub dgUrlaubsplan_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgUrlaubsplan.CellMouseEnter

        If e.ColumnIndex < 6 OrElse e.RowIndex < 0 Then Exit Sub
        Dim CurrentCell = dgUrlaubsplan.Rows(e.RowIndex).Cells(e.ColumnIndex)

        If HoveredCell.RowIndex <> CurrentCell.RowIndex Or HoveredCell.ColumnIndex <> CurrentCell.ColumnIndex Then
            If HoveredCell.ToolTipText <> CurrentCell.ToolTipText Then
                If DRATEREX.HoverTip.Exists(dgUrlaubsplan) Then _
                    DRATEREX.HoverTip.RemoveFrom(dgUrlaubsplan)

                If CurrentCell.ToolTipText.Length > 0 Then
                    DRATEREX.HoverTip.AttachTo(dgUrlaubsplan, CurrentCell.ToolTipText.ToString, DRATEREX.PriorityLevel.High)
                End If
            End If

            HoveredCell = CurrentCell
        End If
    End Sub

#Region "Funktionsfilter"

    ''' <summary>
    ''' Typing only starts the timer and resets the box color; the reload waits for the timer tick,
    ''' not each keystroke.
    ''' </summary>
    Private Sub txtFuncFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFuncFilter.TextChanged
        tFuncFilter.Enabled = True
        txtFuncFilter.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' The timer switches itself off, so each burst of typing leads to one reload. A green box
    ''' shows that a function filter is active.
    ''' </summary>
    Private Sub tFuncFilter_Tick(sender As Object, e As EventArgs) Handles tFuncFilter.Tick
        tFuncFilter.Enabled = False

        txtFuncFilter.BackColor = If(txtFuncFilter.Text.Length > 0, Color.LightGreen, Color.White)

        ReloadForm()
    End Sub

#End Region

#Region "Sortierung"

    Private Sub cbSort_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSort.SelectedIndexChanged

        Select Case CType(cbSort.SelectedValue, enSort)
            ' Both orders begin with columns 0 and 1, keeping company blocks together, then
            ' compare the function column (5) and the name column (3) in the chosen order.
            Case enSort.Abt_Name : dgUrlaubsplan.Sort(New GridRowComparer(0, 1, 5, 3)) 'Abt, Name
            Case enSort.Name_Abt : dgUrlaubsplan.Sort(New GridRowComparer(0, 1, 3, 5)) 'Name, Abt
        End Select

        ' Sorts applied during a reload are not saved as the user's choice.
        If Not ATFormReloading Then CurrentUser.Settings.Urlaubsplan.Sort = CInt(cbSort.SelectedValue)
    End Sub

#End Region

#Region "Print"

    ''' <summary>
    ''' The button stays disabled until the asynchronous print dialog reports that it has closed.
    ''' </summary>
    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        tscmdPrint.Enabled = False
        PrinterAsync.PrintDocument.DefaultPageSettings.Landscape = True
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

    Private WithEvents PrinterAsync As New PrintDialogAsync(Me)

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub

    ''' <summary>
    ''' Resets the page counter and the layout flag so each print job builds a fresh GridPrinter on
    ''' its first page.
    ''' </summary>
    Private Sub PrinterAsync_BeginPrint(sender As Object, e As PrintEventArgs) Handles PrinterAsync.BeginPrint

        TotalWidthPage1 = 0
        TotalHeightPage1 = 0

        PrinterAsync.PrintDocument.DocumentName = String.Format(Me.Text & " " & lblKW.Text)

        PageNumber = 0
        IsPrintCalced = False
    End Sub

    Private ReadOnly PrintFont As New Font("Verdana", 8)
    Private TotalWidthPage1 As Single, TotalHeightPage1 As Single
    Private gpURL As GridPrinter
    Private ReadOnly pCellPadding As New SizeF(8, 4)
    Private PageNumber As Integer
    Private IsPrintCalced As Boolean = False

    ''' <summary>
    ''' Called once per page. The first call creates and configures the GridPrinter from the grid;
    ''' every call prints header and footer, scales the grid to the page and prints rows until
    ''' PrintGrid requests another page.
    ''' </summary>
    Private Sub PrinterAsyncc_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage

        If Not IsPrintCalced Then
            Try

                IsPrintCalced = True
                gpURL = New GridPrinter(dgUrlaubsplan, e.Graphics, PrintFont) With {
                .cellpadding = pCellPadding.ToSize}

                TotalHeightPage1 = gpURL.Size.Height
                TotalWidthPage1 = gpURL.Size.Width


                gpURL.HeaderFontLeft = New Font(PrintFont.Name, PrintFont.Size + 1)
                gpURL.HeaderTextCenter = Me.Text & Environment.NewLine & lblKW.Text
                gpURL.HeaderFontCenter = New Font(gpURL.Font.Name, gpURL.Font.Size + 1, FontStyle.Bold)
                gpURL.HeaderTextRight = "Betriebs-Nr: " & CompanyId.ToString
            Catch ex As Exception
                ShowMessage.Exception(ex, "Fehler beim Skalieren des Ausdrucks.")
            End Try
        End If


        Try

            PageNumber += 1

            Dim printArea As RectangleF = e.MarginBounds
            ' Moves the left edge to half the left margin and widens the area by the full left
            ' margin, so it reaches that far into the right margin too. For example, Left 100 and
            ' Width 900 give an area from 50 to 1050 instead of 100 to 1000.
            printArea = New RectangleF(e.MarginBounds.Left * 0.5, e.MarginBounds.Top, e.MarginBounds.Width + (e.MarginBounds.Left * 1), e.MarginBounds.Height)
            Dim pos As New PointF(printArea.Left, printArea.Top)

            Dim measureFormat As New StringFormat()

            gpURL.PrintHeaderAndFooter(printArea, pos, e, PageNumber)
            gpURL.AutoScaleToPage(printArea, pos, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)

            If Not gpURL.PrintFinished Then
                gpURL.PrintGrid(pos, printArea, e)
                ' Returning with HasMorePages set makes the print framework call this handler
                ' again for the next page.
                If e.HasMorePages Then Exit Sub

            End If

        Catch ex As Exception
            ShowMessage.Exception(ex, "Fehler auf Seite " & PageNumber.ToString)
        End Try


    End Sub

#End Region


    Private Sub dgUrlaubsplan_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgUrlaubsplan.CellFormatting

        If e.RowIndex <= -1 Then Exit Sub

        ' Only columns with an index above 6 (AutoTablesBeginn) get this WrapMode; the fixed
        ' columns and the first date column keep their own.
        Select Case CType(e.ColumnIndex, enDG)
            Case Is > 6
                e.CellStyle.WrapMode = DataGridViewTriState.NotSet
        End Select

    End Sub

    ''' <summary>
    ''' Switching the color mode changes both radio buttons. Each handler reloads only for the
    ''' button being checked, so a switch causes a single reload.
    ''' </summary>
    Private Sub radColorAbsence_CheckedChanged(sender As Object, e As EventArgs) Handles radColorAbsence.CheckedChanged
        If Not ATFormReloading Then
            If radColorAbsence.Checked Then
                ReloadForm()
            End If
        End If
    End Sub

    Private Sub radColorUser_CheckedChanged(sender As Object, e As EventArgs) Handles radColorUser.CheckedChanged
        If Not ATFormReloading Then
            If radColorUser.Checked Then
                ReloadForm()
            End If
        End If
    End Sub


End Class
