' Paints the duty-plan grid: for each member row and each time-slot column, FaerbeDienstplan works
' out the slot's date and time from the column header tooltip. It then lays rotation (Turnus)
' entries, one-off deviations, whole-day absences and repeating deviations onto the cell's
' settings, text and tooltip. It also adds up planned hours per member in WeeklyHoursSumsByUser
' for the sum column. FillDetails applies one job or absence to a cell and reports whether it
' should be painted. IntersectTimeUnit decides how much of a slot an interval covers for the unit
' chosen in cbUnit. ToggleMemoBoxes shows or hides the per-column note boxes, and
' DataTextboxes_SaveRequest stores an edited note or cancels the save.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Base
Imports Base.Extensions
Imports Base.Text.TextBlock
Imports Chronos.Absences
Imports Chronos.Dienstplan
Imports Chronos.Dienstplan.Dienstplan_Rapport
Imports Chronos.Leistungsabrechnung
Imports Chronos.Query.Configuration
Imports Chronos.TimePlanner
Imports Chronos.TimePlanner.Data
Imports Chronos.TimetableScan

Partial Public Class frmDienstplanV2
    Inherits ATFormEx

    ''' <summary>
    ''' Rebuilds the paint state of every grid row in one pass. It relies on the column header
    ''' tooltips, the cells' settings, the member data in cData and the option checkboxes all being
    ''' set up before it runs.
    ''' </summary>
    Private Sub FaerbeDienstplan()
        Zensavan.WriteLine("FaerbeDienstplan...")

        ' Without the filtered member list or the member data there is nothing to paint, so the
        ' grid is left as it is.
        If dtMemberList_Filtered Is Nothing OrElse cData Is Nothing Then Return

        Dim CurrColor As Color
        Dim IsHoliday, IsNotWorking, IsDevOnce, IsDevRep As Boolean
        Dim CurrDate As Date

        Dim stp As New Zensavan.StopWatch
        stp.Start()

        ' The sums only add up, so they must be cleared first or hours from the previous run would
        ' be counted twice.
        WeeklyHoursSumsByUser.Clear()

        For Each Row As DataGridViewRow In dgDienstplan.Rows
            ' Cell 1 holds a group id that is compared with CompanyID below to tell members of
            ' another group from the company's own.
            Dim CurrUserID As Integer = Row.Cells(enDG.mID).Value
            Dim CurrUserGroupID As Integer = CType(Row.Cells(1).Value, Integer)
            Dim CurrUserFirstLetter As String = String.Empty
            If Not Row.Cells(enDG.Kuerzel).Value Is Nothing AndAlso Row.Cells(enDG.Kuerzel).Value.ToString.Length > 0 Then CurrUserFirstLetter = Row.Cells(enDG.Kuerzel).Value.ToString.Cut(1)
            Dim CurrRowIndex As Integer = Row.Index

            ' Rows with an id of zero or less are not painted, but they still reach the sum column
            ' and the repaint at the end of the loop.
            If CurrUserID > 0 Then
                Dim uData As Member = cData.Members.Get(CurrUserID)
                ' Members not found in the loaded list are fetched one by one, but only when they
                ' belong to another group and the Enterprise edition check passes.
                If uData Is Nothing AndAlso CurrUserGroupID <> CompanyID AndAlso Edition.CheckSilent(SoftwareEdition.Enterprise) Then uData = cData.GetData(CurrUserID)

                ' No data for the member: every generated column is blanked so that no earlier
                ' paint remains, and the row is skipped.
                If uData Is Nothing Then
                    For CurrColumnIndex As Integer = enDG.AutoTablesBeginn To dgDienstplan.ColumnCount - 1
                        Dim CurrCS As CellSettings = CS(CurrRowIndex)(CurrColumnIndex)
                        CurrCS.CellPaintType = CellSettings.CellPaintTypes.Empty
                        CurrCS.DeviationHourType = CellSettings.DeviationTypes.None
                    Next
                    Continue For
                End If

                Select Case CType(cbColor.SelectedValue, enColor)
                    Case enColor.Funktion
                        CurrColor = Color.FromArgb(CInt(Row.Cells(enDG.FarbeFunktion).Value))

                    Case enColor.Name
                        CurrColor = Color.FromArgb(CInt(Row.Cells(enDG.mFarbe).Value))

                    Case enColor.Taetigkeit

                End Select

                ' An ARGB of -1 is opaque white. Empty or pure white colours (whatever their
                ' alpha) fall back to Silver so that painted cells stay visible against the grid.
                If CurrColor.ToArgb = -1 OrElse CurrColor.IsEmpty OrElse (CurrColor.R = 255 AndAlso CurrColor.B = 255 AndAlso CurrColor.G = 255) Then CurrColor = Color.Silver

                ' Resetting the date per row makes the first column of each row always reload the
                ' per-day flags for this member.
                CurrDate = Date.MinValue
                For CurrColumnIndex As Integer = enDG.AutoTablesBeginn To dgDienstplan.ColumnCount - 1
                    Dim CurrCS As CellSettings = CS(CurrRowIndex)(CurrColumnIndex)

                    ' The header tooltip holds "date,part". In Stunde mode the part is an "HH -
                    ' HH" range; in Tag mode it is Vormittag or Nachmittag. For example, the part
                    ' "08 - 09" becomes the slot time 08:00:00 on that date.
                    Dim CurrDateTimeArr As String() = Split(dgDienstplan.Columns(CurrColumnIndex).HeaderCell.ToolTipText, ",")
                    Dim CurrDate_From_Str As Date = Convert.ToDateTime(CurrDateTimeArr(0))
                    Dim CurrDateTime As Date

                    Row.Cells(CurrColumnIndex).ToolTipText = String.Empty ' Leeren, da dieser vorher gesetzte Informationen über die Kooperation der jeweiligen Zelle enthält, jetzt aber nicht mehr belaubt ist.
                    ' The job names are cleared per cell because FillDetails fills JobName_L first
                    ' and JobName_R second; leftovers would push the first job of this pass into
                    ' the right-hand name.
                    CurrCS.JobName_L = String.Empty
                    CurrCS.JobName_R = String.Empty

                    ' In Tag mode, 11:00 and 13:00 stand for the morning and afternoon halves,
                    ' matching the Hour = 11 test in IntersectTimeUnit. For any other unit or part
                    ' text, CurrDateTime stays at its default, Date.MinValue.
                    Select Case cbUnit.Text
                        Case "Stunde"
                            CurrDateTimeArr = Split(CurrDateTimeArr(1), " - ")
                            CurrDateTime = Convert.ToDateTime(CurrDate_From_Str & " " & CurrDateTimeArr(0) & ":00")

                        Case "Tag"
                            Dim CurrDayTime As String = CurrDateTimeArr(1).Trim
                            Select Case CurrDayTime
                                Case "Vormittag"
                                    CurrDateTime = Convert.ToDateTime(CurrDate_From_Str & " 11:00:00")

                                Case "Nachmittag"
                                    CurrDateTime = Convert.ToDateTime(CurrDate_From_Str & " 13:00:00")

                            End Select

                    End Select

                    Dim IsSchoolVac As Boolean = False
                    If SchoolVacJobID > 0 Then
                        ' DataTable expressions need date literals in #MM/dd/yyyy# form. A row
                        ' matches when the slot's date lies between its Beginn and Ende, both ends
                        ' included.
                        Dim CurrSchoolVacRow As DataRow() = dtSchoolVac.Select("#" & CurrDateTime.ToString("MM/dd/yyyy") & "# >= Beginn AND Ende >= #" & CurrDateTime.ToString("MM/dd/yyyy") & "#")
                        If CurrSchoolVacRow.Length > 0 Then IsSchoolVac = True
                    End If

                    ' Many columns share one calendar day, so the member's absence and deviation
                    ' flags and the holiday check are worked out only when the date changes.
                    If CurrDate <> CurrDateTime.Date Then
                        CurrDate = CurrDateTime.Date
                        IsNotWorking = uData.HasAbsenceOnDay(CurrDate)
                        IsDevOnce = uData.HasDevOnceOnDay(CurrDate)
                        IsDevRep = uData.HasDevRepOnDay(CurrDate)
                        ' A non-empty holiday name marks the day as a holiday. Turnus and
                        ' repeating deviations are then skipped, but one-off deviations and
                        ' absences still apply.
                        IsHoliday = (CurrDate.GetFeiertag.Length > 0)
                    End If
                    ' Each cell starts unpainted, so only items that intersect this slot in this
                    ' pass add flags.
                    CurrCS.CellPaintType = CellSettings.CellPaintTypes.Empty
                    CurrCS.DeviationHourType = CellSettings.DeviationTypes.None

                    If Not IsHoliday Then
                        ' IntersectTimeUnit returns Empty for items that start on another date, so
                        ' only the slot's own day contributes.
                        For Each TurnusItem As TurnusItem In uData.Turnus
                            If IntersectTimeUnit(CurrDateTime, TurnusItem.Begin, TurnusItem.End) > 0 Then
                                ' FillDetails both writes the job or absence into the cell and
                                ' returns its visibility; hidden jobs neither paint nor count
                                ' towards the hours.
                                If FillDetails(CurrCS, Row.Cells(CurrColumnIndex), TurnusItem.JobID, TurnusItem.AbsenceReasonID, IsSchoolVac, 0) Then

                                    ' Paint flags are ORed so that two items covering different
                                    ' halves of one slot combine. The turnus-only result is kept
                                    ' in CellPaintTypeOriginalTurnus so the deviation branches can
                                    ' compare against it.
                                    CurrCS.CellPaintType = CurrCS.CellPaintType Or IntersectTimeUnit(CurrDateTime, TurnusItem.Begin, TurnusItem.End)
                                    CurrCS.CellPaintTypeOriginalTurnus = CurrCS.CellPaintType
                                    ' For the first job, FillDetails has just set the tooltip to
                                    ' its job line, so the TURNUS header and time are put in
                                    ' front. For a second job, FillDetails appended a blank line
                                    ' and a job line, and the Replace puts this item's time line
                                    ' in place of that blank line.
                                    If CurrCS.JobName_R = String.Empty Then
                                        Row.Cells(CurrColumnIndex).ToolTipText = "TURNUS" & Environment.NewLine & String.Format("Zeit:        {0}-{1}", TurnusItem.Begin.ToShortTimeString, TurnusItem.End.ToShortTimeString & Environment.NewLine) & Row.Cells(CurrColumnIndex).ToolTipText
                                    Else
                                        Row.Cells(CurrColumnIndex).ToolTipText = Row.Cells(CurrColumnIndex).ToolTipText.Replace(Environment.NewLine & Environment.NewLine, Environment.NewLine & String.Format("Zeit:        {0}-{1}", TurnusItem.Begin.ToShortTimeString, TurnusItem.End.ToShortTimeString & Environment.NewLine))
                                    End If

                                    ' The turnus time always counts towards the rotation total. It
                                    ' counts as target time only on days without an absence or
                                    ' deviation, because those branches add their own target time
                                    ' instead.
                                    Dim pt As New PlannedTime("Turnus_" & TurnusItem.Begin.ToString, TurnusItem.Begin, TurnusItem.End)
                                    WeeklyHoursSumsByUser.AddTurnusZeit(CurrUserID, pt)
                                    If Not (IsNotWorking Or IsDevOnce Or IsDevRep) Then
                                        WeeklyHoursSumsByUser.AddSollZeit(CurrUserID, pt)
                                    End If

                                End If
                            End If
                        Next
                    End If

                    ' The job names left by the turnus are kept so the deviation branches can tell
                    ' whether a deviation actually changed the slot.
                    Dim lCurrJobNameL, lCurrJobNameR As String
                    lCurrJobNameL = CurrCS.JobName_L
                    lCurrJobNameR = CurrCS.JobName_R

                    ' Only one of the following branches applies per cell, in this order of
                    ' priority: one-off deviation, whole-day absence, repeating deviation.
                    If IsDevOnce Then
                        ' The deviation replaces the turnus display, so paint, names and text are
                        ' cleared; the turnus result stays in CellPaintTypeOriginalTurnus.
                        CurrCS.CellPaintType = CellSettings.CellPaintTypes.Empty
                        CurrCS.DeviationType = CellSettings.DeviationTypes.Once
                        CurrCS.JobName_L = String.Empty
                        CurrCS.JobName_R = String.Empty
                        Row.Cells(CurrColumnIndex).Value = String.Empty
                        Dim CurrComment As String = String.Empty

                        Dim CurrTooltip As String
                        Dim NewTooltip As String
                        Dim NewTooltip_PlannedHours As String

                        ' The turnus tooltip is kept so it can be appended below as the original
                        ' plan.
                        CurrTooltip = Row.Cells(CurrColumnIndex).ToolTipText
                        Row.Cells(CurrColumnIndex).ToolTipText = String.Empty ' Leeren, da dieser vorher gesetzte Informationen über die Kooperation der jeweiligen Zelle enthält, jetzt aber nicht mehr belaubt ist.

                        For Each DevItem As DevOnceItem In uData.Deviations
                            If IntersectTimeUnit(CurrDateTime, DevItem.Begin, DevItem.End) > 0 Then
                                If FillDetails(CurrCS, Row.Cells(CurrColumnIndex), DevItem.JobID, DevItem.AbsenceReasonID, IsSchoolVac, 0) Then
                                    CurrCS.CellPaintType = CurrCS.CellPaintType Or IntersectTimeUnit(CurrDateTime, DevItem.Begin, DevItem.End)
                                    CurrCS.DeviationHourType = CellSettings.DeviationTypes.Once
                                    If CurrCS.JobName_R = String.Empty Then
                                        Row.Cells(CurrColumnIndex).ToolTipText = String.Format("Zeit:        {0}-{1}", DevItem.Begin.ToShortTimeString, DevItem.End.ToShortTimeString & Environment.NewLine) & Row.Cells(CurrColumnIndex).ToolTipText
                                    Else
                                        Row.Cells(CurrColumnIndex).ToolTipText = Row.Cells(CurrColumnIndex).ToolTipText.Replace(Environment.NewLine & Environment.NewLine, Environment.NewLine & String.Format("Zeit:        {0}-{1}", DevItem.Begin.ToShortTimeString, DevItem.End.ToShortTimeString & Environment.NewLine))
                                    End If
                                    ' Reason ids of 1 or less mean work, which counts as target
                                    ' time; higher ids are absences, matching the GrundID > 1 test
                                    ' in FillDetails.
                                    If DevItem.AbsenceReasonID <= 1 Then
                                        WeeklyHoursSumsByUser.AddSollZeit(CurrUserID, New PlannedTime("DevOnce_" & DevItem.Begin.ToString, DevItem.Begin, DevItem.End))
                                    End If
                                End If
                                ' An absence deviation on a slot that had no turnus paint is shown
                                ' as a red "!" with a note, and only the bottom band is painted.
                                If DevItem.AbsenceReasonID > 1 AndAlso CurrCS.CellPaintTypeOriginalTurnus = 0 AndAlso CurrCS.CellPaintType > 0 Then
                                    CurrCS.ForeColor = Color.Red
                                    If Row.Cells(CurrColumnIndex).Value Is Nothing OrElse Row.Cells(CurrColumnIndex).Value.ToString = String.Empty Then Row.Cells(CurrColumnIndex).Value = "!"
                                    Row.Cells(CurrColumnIndex).ToolTipText &= Environment.NewLine & "Abwesenheit außerhalb der Turnuszeit!"
                                    CurrCS.CellPaintType = CellSettings.CellPaintTypes.Bottom
                                End If
                                ' If several items have public comments, the last one in the list
                                ' is shown.
                                If DevItem.CommentVisibility = Enums.CommentVisibilityTypes.Public AndAlso DevItem.Comment <> String.Empty Then CurrComment = DevItem.Comment
                            End If
                        Next

                        NewTooltip_PlannedHours = Row.Cells(CurrColumnIndex).ToolTipText.TrimStart

                        ' A deviation that reproduces the turnus exactly (same paint and job
                        ' names) is not marked. Otherwise, a slot that no deviation item painted
                        ' is marked as unplanned. Example: turnus 08-12 and deviation 08-10 at
                        ' slot 10:00 give Empty against the original Full, so the slot becomes
                        ' UNGEPLANT.
                        If CurrCS.CellPaintTypeOriginalTurnus = CurrCS.CellPaintType AndAlso lCurrJobNameL = CurrCS.JobName_L AndAlso lCurrJobNameR = CurrCS.JobName_R Then
                            CurrCS.DeviationHourType = CellSettings.DeviationTypes.None
                        Else
                            If CurrCS.DeviationHourType = CellSettings.DeviationTypes.None Then
                                CurrCS.DeviationHourType = CellSettings.DeviationTypes.Once
                                CurrCS.CellPaintType = CellSettings.CellPaintTypes.Empty
                                NewTooltip_PlannedHours = "Abwesenheit: UNGEPLANT"
                            End If
                        End If

                        ' A line of 24 dashes separates the new plan from the original turnus
                        ' section, which is relabelled as original.
                        If CurrTooltip.StartsWith("TURNUS") Then CurrTooltip = New String("-", 24) & Environment.NewLine & "URSPRÜNGLICHER " & CurrTooltip

                        NewTooltip = "TURNUSABWEICHUNG" & Environment.NewLine & NewTooltip_PlannedHours & Environment.NewLine & CurrTooltip
                        If CurrComment <> String.Empty Then NewTooltip = NewTooltip.TrimEnd & Environment.NewLine & Environment.NewLine & "Kommentar:   " & CurrComment
                        Row.Cells(CurrColumnIndex).ToolTipText = NewTooltip

                    ElseIf IsNotWorking Then
                        ' Only the first absence that contains the slot is shown; Exit For stops
                        ' at it.
                        For Each AbwItem As AbsenceItem In uData.Absences
                            If CurrDateTime.Between(AbwItem.Begin, AbwItem.End) Then
                                CurrCS.CellPaintType = CurrCS.CellPaintType Or CellSettings.CellPaintTypes.Bottom
                                CurrCS.GrundId = AbwItem.AbsenceReasonID
                                CurrCS.AbwStatus = AbwItem.Status
                                CurrCS.CurrentAbsence = AbwItem
                                ' Absences of members from another group are drawn at half
                                ' transparency, like foreign jobs in FillDetails.
                                If uData.IsForeigner Then CurrCS.AlphaBackground = 125
                                Dim CurrAbwName As String = CurrCS.AbwName
                                ' Leeren, da diese dann vorher gesetzte Informationen über die Kooperation der jeweiligen Zelle enthält, jetzt aber nicht mehr belaubt ist.
                                If IsMaskAbsences Then
                                    Row.Cells(CurrColumnIndex).ToolTipText = "GANZT. ABWESENHEIT"
                                Else
                                    Row.Cells(CurrColumnIndex).ToolTipText = "GANZT. ABWESENHEIT" & Environment.NewLine & "Abwesenheit: " & CurrAbwName
                                End If
                                Row.Cells(CurrColumnIndex).ToolTipText &= Environment.NewLine & "Von:         " & AbwItem.Begin.ToShortDateString
                                Row.Cells(CurrColumnIndex).ToolTipText &= Environment.NewLine & "Bis:         " & AbwItem.End.ToShortDateString
                                ' The absence id is added only while a debugger is attached.
                                If Debugger.IsAttached Then
                                    Row.Cells(CurrColumnIndex).ToolTipText &= Environment.NewLine & "(Abw.ID:     " & AbwItem.ID & ")"
                                End If
                                Row.Cells(CurrColumnIndex).ToolTipText &= Environment.NewLine & "Status:      " & Base.Extensions.EnumExtensions.GetEnumDescription(CurrCS.AbwStatus)
                                If AbwItem.CommentVisibility = Enums.CommentVisibilityTypes.Public AndAlso AbwItem.Comment <> String.Empty Then Row.Cells(CurrColumnIndex).ToolTipText = Row.Cells(CurrColumnIndex).ToolTipText.TrimEnd & Environment.NewLine & Environment.NewLine & "Kommentar:   " & AbwItem.Comment
                                If Not IsMaskAbsences AndAlso mickAbsenceLetter.Checked Then
                                    Row.Cells(CurrColumnIndex).Value = CurrAbwName.Cut(1)
                                Else
                                    Row.Cells(CurrColumnIndex).Value = ""
                                End If
                                Exit For
                            End If
                        Next

                    ElseIf IsDevRep AndAlso Not IsHoliday Then
                        CurrCS.CellPaintType = CellSettings.CellPaintTypes.Empty
                        CurrCS.DeviationType = CellSettings.DeviationTypes.Repeating
                        Dim LastId As Integer = 0
                        Dim CurrComment As String = String.Empty

                        Dim CurrTooltip As String
                        Dim NewTooltip As String
                        Dim NewTooltip_PlannedHours As String

                        CurrTooltip = Row.Cells(CurrColumnIndex).ToolTipText
                        Row.Cells(CurrColumnIndex).ToolTipText = String.Empty ' Leeren, da dieser vorher gesetzte Informationen über die Kooperation der jeweiligen Zelle enthält, jetzt aber nicht mehr belaubt ist.

                        For Each DevRepItem As DevRepItem In uData.RepDeviations
                            If Not CurrDateTime.Date.Between(DevRepItem.IntervallBegin, DevRepItem.IntervallEnd) Then Continue For
                            ' The day offset from the interval start must be a whole multiple of
                            ' the interval. With Intervall 7, an offset of 14 days applies and an
                            ' offset of 15 does not.
                            Dim IntervallPlausible As Boolean = DateDiff(DateInterval.Day, DevRepItem.IntervallBegin.Date, CurrDateTime.Date) Mod DevRepItem.Intervall = 0
                            If IntervallPlausible Then
                                If LastId = 0 Then
                                    LastId = DevRepItem.ID
                                ElseIf LastId <> DevRepItem.ID Then
                                    Continue For
                                End If
                                CurrCS.CurrentDevRep = DevRepItem
                            End If
                            ' DevRepItem(CurrDateTime) and DevRepItem.End(CurrDateTime) are used
                            ' as the item's start and end on the slot's date; only cycle days are
                            ' tested.
                            If IntervallPlausible AndAlso IntersectTimeUnit(CurrDateTime, DevRepItem(CurrDateTime), DevRepItem.End(CurrDateTime)) > 0 Then

                                If FillDetails(CurrCS, Row.Cells(CurrColumnIndex), DevRepItem.JobID, DevRepItem.AbsenceReasonID, IsSchoolVac, 0) Then
                                    CurrCS.CellPaintType = CurrCS.CellPaintType Or IntersectTimeUnit(CurrDateTime, DevRepItem(CurrDateTime), DevRepItem.End(CurrDateTime))
                                    CurrCS.DeviationHourType = CellSettings.DeviationTypes.Repeating
                                    If CurrCS.JobName_R = String.Empty Then
                                        Row.Cells(CurrColumnIndex).ToolTipText = String.Format("Zeit:        {0}-{1}", DevRepItem(CurrDateTime).ToShortTimeString, DevRepItem.End(CurrDateTime).ToShortTimeString & Environment.NewLine) & Row.Cells(CurrColumnIndex).ToolTipText
                                    Else
                                        Row.Cells(CurrColumnIndex).ToolTipText = Row.Cells(CurrColumnIndex).ToolTipText.Replace(Environment.NewLine & Environment.NewLine, Environment.NewLine & String.Format("Zeit:        {0}-{1}", DevRepItem(CurrDateTime).ToShortTimeString, DevRepItem.End(CurrDateTime).ToShortTimeString & Environment.NewLine))
                                    End If

                                    ' As with one-off deviations, only work reasons (id 1 or less)
                                    ' count as target time.
                                    If DevRepItem.AbsenceReasonID <= 1 Then WeeklyHoursSumsByUser.AddSollZeit(CurrUserID, New PlannedTime("DevRep_" & DevRepItem(CurrDateTime).ToString, DevRepItem(CurrDateTime), DevRepItem.End(CurrDateTime)))
                                End If
                                If DevRepItem.AbsenceReasonID > 1 AndAlso CurrCS.CellPaintTypeOriginalTurnus = 0 AndAlso CurrCS.CellPaintType > 0 Then
                                    CurrCS.ForeColor = Color.Red
                                    If Row.Cells(CurrColumnIndex).Value.ToString = String.Empty Then Row.Cells(CurrColumnIndex).Value = "!"
                                    Row.Cells(CurrColumnIndex).ToolTipText &= Environment.NewLine & "Abwesenheit außerhalb der Turnuszeit!"
                                    CurrCS.CellPaintType = CellSettings.CellPaintTypes.Bottom
                                End If
                                If DevRepItem.CommentVisibility = Enums.CommentVisibilityTypes.Public AndAlso DevRepItem.Comment <> String.Empty Then CurrComment = DevRepItem.Comment
                            End If
                        Next

                        NewTooltip_PlannedHours = Row.Cells(CurrColumnIndex).ToolTipText.TrimStart

                        If CurrCS.CellPaintTypeOriginalTurnus = CurrCS.CellPaintType AndAlso lCurrJobNameL = CurrCS.JobName_L AndAlso lCurrJobNameR = CurrCS.JobName_R Then
                            CurrCS.DeviationHourType = CellSettings.DeviationTypes.None
                        Else
                            If CurrCS.DeviationHourType = CellSettings.DeviationTypes.None Then
                                CurrCS.DeviationHourType = CellSettings.DeviationTypes.Repeating
                                CurrCS.CellPaintType = CellSettings.CellPaintTypes.Empty
                                NewTooltip_PlannedHours = "Abwesenheit: UNGEPLANT"
                            End If
                        End If

                        If CurrTooltip.StartsWith("TURNUS") Then CurrTooltip = New String("-", 24) & Environment.NewLine & "URSPRÜNGLICHER " & CurrTooltip

                        NewTooltip = "ZYKLISCHE TURNUSABWEICHUNG" & Environment.NewLine & NewTooltip_PlannedHours & Environment.NewLine & CurrTooltip
                        If CurrComment <> String.Empty Then NewTooltip = NewTooltip.TrimEnd & Environment.NewLine & Environment.NewLine & "Kommentar:   " & CurrComment
                        Row.Cells(CurrColumnIndex).ToolTipText = NewTooltip

                    End If

                    ' Unless turnus-under-absence is enabled, absence cells keep only the bottom
                    ' band and drop the turnus halves.
                    If Not mickShowTurnusOnAbsence.Checked AndAlso CurrCS.CellPaintType.HasFlag(CellSettings.CellPaintTypes.Bottom) Then
                        CurrCS.CellPaintType = CellSettings.CellPaintTypes.Bottom
                    End If

                    ' The member's initial goes only into painted cells that are not absences and
                    ' have no text yet.
                    If mickMemberLetter.Checked AndAlso CurrUserFirstLetter <> String.Empty Then
                        If Not CurrCS.CellPaintType.HasFlag(CellSettings.CellPaintTypes.Bottom) AndAlso CurrCS.CellPaintType > 0 Then
                            If Row.Cells(CurrColumnIndex).Value Is Nothing OrElse Row.Cells(CurrColumnIndex).Value.ToString = String.Empty Then Row.Cells(CurrColumnIndex).Value = CurrUserFirstLetter
                        End If
                    End If

                    ' The row colour is stored on every cell, whichever branch ran.
                    CurrCS.Color = CurrColor
                Next
            End If

            ' Sums are computed only when the column is shown. Example: turnus 40.00 and target
            ' 36.50 show 36.50 in red with a difference of -3.50; equal sums are black, and a
            ' higher target is green.
            If dgDienstplan.Columns(enDG.SumHours).Visible Then
                Dim CurrTurnusZeitSum As Decimal = WeeklyHoursSumsByUser.TurnusZeitSum(CurrUserID)
                Dim CurrSollZeitSum As Decimal = WeeklyHoursSumsByUser.SollZeitSum(CurrUserID)
                Row.Cells(enDG.SumHours).Value = CurrSollZeitSum.ToString("F2")
                ' PadLeft(5) right-aligns the three figures so they line up in the tooltip.
                Row.Cells(enDG.SumHours).ToolTipText = String.Format("Eingeteilt laut Turnus: {0} Stunden" & Environment.NewLine & "Tatsächlich eingeteilt: {1} Stunden" & Environment.NewLine & "             Differenz: {2} Stunden", CurrTurnusZeitSum.ToString("F2").PadLeft(5, " "c), CurrSollZeitSum.ToString("F2").PadLeft(5, " "c), (CurrSollZeitSum - CurrTurnusZeitSum).ToString("F2").PadLeft(5, " "c))
                Select Case CurrSollZeitSum
                    Case Is = CurrTurnusZeitSum
                        Row.Cells(enDG.SumHours).Style.ForeColor = Color.Black

                    Case Is < CurrTurnusZeitSum
                        Row.Cells(enDG.SumHours).Style.ForeColor = Color.Red

                    Case Is > CurrTurnusZeitSum
                        Row.Cells(enDG.SumHours).Style.ForeColor = Color.Green

                End Select
            End If

            ' The row is repainted so the changed cell settings take effect.
            dgDienstplan.InvalidateRow(Row.Index)
        Next

        stp.Stop()

        ' Night-duty marking runs after all rows are painted, so it works on the final cell state.
        If mickNachtdienstDienste.Checked Then SetNachtdienste()

    End Sub

    ''' <summary>
    ''' Applies one job or absence to a cell and returns whether it should be painted. LayerName
    ''' starts from the cell's current text, so branches that do not set it leave the text
    ''' unchanged; every caller in this file passes 0 for status.
    ''' </summary>
    Private Function FillDetails(ByRef CurrCS As CellSettings, Cell As DataGridViewCell, JobID As Integer, GrundID As Enums.GrundID, IsSchoolVac As Boolean, status As AbsenceState) As Boolean
        CurrCS.JobID = JobID

        Dim LayerName As String = String.Empty
        If Not Cell.Value Is Nothing Then LayerName = Cell.Value.ToString

        Dim IsVisible As Boolean = False
        ' Absence reasons above 1 are always visible and paint the bottom band. CurrentAbsence is
        ' cleared because this absence comes from a plan entry, not from an absence record.
        If GrundID > 1 Then
            ' Abwesenheit
            IsVisible = True
            CurrCS.GrundId = GrundID
            CurrCS.AbwStatus = status
            CurrCS.CurrentAbsence = Nothing
            CurrCS.CellPaintType = CurrCS.CellPaintType Or CellSettings.CellPaintTypes.Bottom
            ' With masked absences, the tooltip only says "Abwesend" and the cell text is left as
            ' it was.
            If IsMaskAbsences Then
                Cell.ToolTipText = "Abwesend"
            Else
                Cell.ToolTipText = "Abwesenheit: " & CurrCS.AbwName
                If mickAbsenceLetter.Checked Then
                    LayerName = CurrCS.AbwName.Cut(1)
                Else
                    LayerName = ""
                End If
            End If

        Else
            ' Keine Abwesenheit, Tätigkeit
            Dim CurrJob As Job = JobList.ById(JobID)
            ' The company's own jobs are looked up first; an id of 0 or less is treated as not
            ' found.
            If Not CurrJob Is Nothing AndAlso CurrJob.Id > 0 Then
                IsVisible = CurrJob.Visible
                ' The school-vacation job is shown on school-vacation days even when the job
                ' itself is hidden.
                IsVisible = IsVisible Or (IsSchoolVac AndAlso SchoolVacJobID = JobID)
                ' The first job fills the left name and any later one the right name, so a third
                ' job overwrites the second.
                If CurrCS.JobName_L = String.Empty Then
                    CurrCS.JobName_L = CurrJob.Name
                Else
                    CurrCS.JobName_R = CurrJob.Name
                End If
                ' Own jobs are drawn opaque; jobs from the company group use alpha 125.
                CurrCS.AlphaBackground = 255
                CurrCS.JobColor = CurrJob.Color
                CurrCS.ForceJobColor = CurrJob.ForceColor

                If CurrJob.ShowKurzInPlaner Then
                    LayerName = CurrJob.Kurz.Cut(1)
                Else
                    LayerName = String.Empty
                End If

            Else
                ' The company-group job list is loaded on first use and kept in the field for
                ' later calls.
                If JobListCompanyGroup Is Nothing Then JobListCompanyGroup = Job.ByCompanyGroup(CompanyID)
                CurrJob = JobListCompanyGroup.ById(JobID)
                ' Jobs of other companies in the group are shown only when the user setting allows
                ' it; otherwise the cell stays unpainted and the result is False.
                If Not CurrJob Is Nothing AndAlso CurrentUser.Settings.Dienstplan.ShowForeignJobs Then
                    IsVisible = CurrJob.Visible
                    IsVisible = IsVisible Or (IsSchoolVac AndAlso SchoolVacJobID = JobID)
                    If CurrCS.JobName_L = String.Empty Then
                        CurrCS.JobName_L = CurrJob.Name
                    Else
                        CurrCS.JobName_R = CurrJob.Name
                    End If
                    CurrCS.AlphaBackground = 125
                    CurrCS.JobColor = CurrJob.Color
                    CurrCS.ForceJobColor = CurrJob.ForceColor
                    If CurrJob.ShowKurzInPlaner Then
                        LayerName = CurrJob.Kurz.Cut(1)
                    Else
                        LayerName = String.Empty
                    End If

                Else
                    CurrCS.CellPaintType = CellSettings.CellPaintTypes.Empty
                End If
            End If

            ' The first job sets the tooltip. A second job appends a blank line and its name, and
            ' the callers swap that blank line for its time line.
            If IsVisible Then
                If CurrCS.JobName_R = String.Empty Then
                    Cell.ToolTipText = "Tätigkeit:   " & CurrCS.JobName_L
                Else
                    Cell.ToolTipText &= Environment.NewLine & Environment.NewLine & "Tätigkeit:   " & CurrCS.JobName_R
                End If
            End If
        End If
        ' The cell text is written even when the result is not visible.
        Cell.Value = LayerName

        Return IsVisible
    End Function

    ''' <summary>
    ''' Returns how much of the slot starting at CurrDateTime the interval covers. Intervals
    ''' starting on another date give Empty, so an interval running past midnight only paints its
    ''' start date.
    ''' </summary>
    Private Function IntersectTimeUnit(CurrDateTime As Date, Beginn As Date, Ende As Date) As CellSettings.CellPaintTypes

        If CurrDateTime.Date <> Beginn.Date Then Return CellSettings.CellPaintTypes.Empty

        Select Case cbUnit.Text
            Case "Stunde"
                ' Hour slots, for an interval 08:30-10:30: slot 10:00 ends within the hour, so
                ' FirstHalf; slot 09:00 gives Full; slot 08:00 starts within the hour, so
                ' SecondHalf. An interval ending exactly on the hour gives Empty for that hour.
                If Beginn <= CurrDateTime AndAlso Ende.Hour = CurrDateTime.Hour AndAlso Ende.Minute > 0 Then Return CellSettings.CellPaintTypes.FirstHalf
                If Beginn <= CurrDateTime AndAlso Ende > CurrDateTime Then Return CellSettings.CellPaintTypes.Full
                If Beginn <= CurrDateTime.AddMinutes(59) AndAlso Ende > CurrDateTime Then Return CellSettings.CellPaintTypes.SecondHalf
                Return CellSettings.CellPaintTypes.Empty

            Case "Tag"
                ' Half-day slots: the morning (11:00) is full when the interval starts before 12,
                ' and the afternoon when it ends after 12. An interval 08:00-12:00 fills only the
                ' morning.
                If CurrDateTime.Hour = 11 Then
                    If Beginn.Hour < 12 Then Return CellSettings.CellPaintTypes.Full
                Else
                    If Ende.Hour > 12 Then Return CellSettings.CellPaintTypes.Full
                End If
                Return CellSettings.CellPaintTypes.Empty

            Case Else
                Return CellSettings.CellPaintTypes.Empty

        End Select

    End Function

    ''' <summary>
    ''' Resets the header to its base height of 55, then adds the note box height and loads the
    ''' notes when switching on. Switching off leaves the base height, and the grid height is
    ''' adjusted afterwards.
    ''' </summary>
    Private Sub ToggleMemoBoxes(OnOff As Boolean)

        dgDienstplan.ColumnHeadersHeight = 55
        If ColumnHeaders.Count > 0 Then
            If OnOff Then
                dgDienstplan.ColumnHeadersHeight += ColumnHeaders.First.DataTextbox.Height
                LoadDataTextboxes()
            End If
        End If
        For Each ColumnHeader In ColumnHeaders
            ColumnHeader.DataTextbox.Visible = OnOff
        Next

        ResizeDienstplanHeight()

    End Sub

    ''' <summary>
    ''' The save is cancelled, through the ByRef flag, when the sender is not a DataTextbox, when
    ''' SetPlannerNote returns False, or when any exception occurs, including a Key that CDate
    ''' cannot read as a date.
    ''' </summary>
    Private Sub DataTextboxes_SaveRequest(sender As Object, Value As String, ByRef SavingCanceled As Boolean)
        Try
            If TypeOf sender Is DataTextbox Then
                Dim tb As DataTextbox = CType(sender, DataTextbox)
                If Not Query.Dienstplan.mdlQuery_Dienstplan.SetPlannerNote(CompanyID, CDate(tb.Key), tb.Text) Then SavingCanceled = True
            Else
                SavingCanceled = True
            End If
        Catch ex As Exception
            SavingCanceled = True
        End Try
    End Sub

End Class
