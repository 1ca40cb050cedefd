' Models one employee vacation year and computes its entitlement entirely inside the constructor.
' The constructor filters the parent VacUserInfo's turnus, maternity-leave and account-line lists
' to the year and sets the first turnus item's yearly value according to the TrunkYear flags. It
' then walks the turnus items in order, chaining each item's offset from the one before and
' applying maternity-leave reductions. When the year counts as closed, it averages the weekly
' hours and derives a closing value and a text breakdown, using a formula chosen by the parent's
' vacation type. ToDatatable renders these stored figures, and Save books them as account values
' between an edit-mark step and a delete step.
Imports Base
Imports Base.Extensions
Imports Chronos.Query.Abwesenheit
Imports Chronos.Vacation

Namespace Vacation

    ''' <summary>
    ''' The figures held in private fields are computed once in the constructor. VacWeeks,
    ''' IsSixthWeek, IsSeventhWeek, VacTypeThisYear and State read the parent or the clock on every
    ''' call, so they can drift from the stored figures after construction.
    ''' </summary>
    Public NotInheritable Class VacYear

        Public ReadOnly Property VacTypeThisYear As VacTypes
            Get
                ' The cut-off is tested on Begin_UJ, not Begin, so a year that starts on
                ' 31.12.2020 takes the pre-2021 type even though almost all of it lies in 2021.
                If Me.Begin_UJ < #1/1/2021# Then
                    Return Parent.VacTypeBefore2021
                Else
                    Return Parent.VacTypeAfter2021
                End If
            End Get
        End Property

        Public ReadOnly Property YearlyVacAmount As Decimal
            Get
                ' Returns the first turnus item's value as the constructor set it, from weekly
                ' hours times VacWeeks, capped or aliquoted. The maternity-leave step reads it
                ' while the item loop is still running.
                Dim obj = Me.TurnusItems.First
                If obj IsNot Nothing Then
                    Return obj.VacValue
                End If
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' Day counts cut from the start and end of the year. Only the FullYear_WithoutClosing
        ''' branch of the constructor reads them, so setting them after construction changes nothing
        ''' already computed.
        ''' </summary>
        Private prv_DaysTrunkStart As Integer
        Private prv_DaysTrunkEnd As Integer

        Public Property DaysTrunkStart As Integer
            Get
                Return prv_DaysTrunkStart
            End Get
            Set(value As Integer)
                prv_DaysTrunkStart = value
            End Set
        End Property

        Public Property DaysTrunkEnd As Integer
            Get
                Return prv_DaysTrunkEnd
            End Get
            Set(value As Integer)
                prv_DaysTrunkEnd = value
            End Set
        End Property

        ''' <summary>
        ''' Sum of the turnus items' VacConsumption. It is filled only when the year is closed and
        ''' stays 0 otherwise.
        ''' </summary>
        Private prv_YearlyVacConsumptionClosed As Decimal
        Public ReadOnly Property YearlyVacConsumptionClosed As Decimal
            Get
                Return prv_YearlyVacConsumptionClosed
            End Get
        End Property

        ''' <summary>
        ''' Flag set that drives the constructor: StartUnknown is tested before Start, so a year
        ''' carrying both flags follows the StartUnknown path.
        ''' </summary>
        Private prv_TrunkYearType As TrunkYear
        Public ReadOnly Property TrunkYearType As TrunkYear
            Get
                Return prv_TrunkYearType
            End Get
        End Property

        ''' <summary>
        ''' Begin and End bound the span actually worked, and TrunkDays is counted between them.
        ''' Begin_UJ and End_UJ bound the whole year, and TotalDays is counted between them. Turnus
        ''' and leave items are filtered from Begin_UJ to End, account lines from Begin_UJ to
        ''' End_UJ.
        ''' </summary>
        Private prv_Begin As Date
        Public ReadOnly Property Begin As Date
            Get
                Return prv_Begin
            End Get
        End Property

        Private prv_End As Date
        Public ReadOnly Property [End] As Date
            Get
                Return prv_End
            End Get
        End Property

        Private prv_Begin_UJ As Date
        Private prv_End_UJ As Date

        Public ReadOnly Property Begin_UJ As Date
            Get
                Return prv_Begin_UJ
            End Get
        End Property

        Public ReadOnly Property End_UJ As Date
            Get
                Return prv_End_UJ
            End Get
        End Property

        Private prv_TotalDays As Integer
        Public ReadOnly Property TotalDays As Integer
            Get
                Return prv_TotalDays
            End Get
        End Property

        ''' <summary>
        ''' Length of a full year ending at End_UJ. It is the denominator for the sixth-week share,
        ''' the Start-year aliquot and the FullYear_WithoutClosing reductions.
        ''' </summary>
        Private prv_TotalDaysYear As Integer
        Public ReadOnly Property TotalDaysYear As Integer
            Get
                Return prv_TotalDaysYear
            End Get
        End Property

        ''' <summary>
        ''' Set only when the year is closed; an open year reports 0.
        ''' </summary>
        Private prv_AverageWeeklyHours As Decimal
        Public ReadOnly Property AverageWeeklyHours As Decimal
            Get
                Return prv_AverageWeeklyHours
            End Get
        End Property

        Private prv_TrunkDays As Integer
        Public ReadOnly Property TrunkDays As Integer
            Get
                Return prv_TrunkDays
            End Get
        End Property

        Public ReadOnly Property MonthsAliquot As Integer
            Get
                Return prv_Parent.MonthsAliquot
            End Get
        End Property

        ''' <summary>
        ''' Base of five weeks plus the extra weeks. For example, a sixth week aliquoted to 0.50
        ''' gives 5.5, and both extra weeks in full give 7.
        ''' </summary>
        Public ReadOnly Property VacWeeks As Decimal
            Get
                Return 5 + Me.SixthWeekValue + Me.SeventhWeekValue
            End Get
        End Property

        ''' <summary>
        ''' The separator and total lines appear only when at least one extra week applies, so a
        ''' plain year shows just the base claim line.
        ''' </summary>
        Public ReadOnly Property VacWeeksDetails As String
            Get
                Dim result As String = String.Empty
                result &= "Anspruch: " & CDec(5).ToString
                If Me.IsSixthWeek Then
                    result &= Environment.NewLine & "6. Woche: " & Me.SixthWeekValue.ToString
                End If
                If Me.IsSeventhWeek Then
                    result &= Environment.NewLine & "7. Woche: " & Me.SeventhWeekValue.ToString
                End If
                If Me.IsSixthWeek OrElse Me.IsSeventhWeek Then
                    result &= Environment.NewLine & "--------------"
                    result &= Environment.NewLine & "Total:    " & Me.VacWeeks.ToString
                End If
                Return result
            End Get
        End Property

        ''' <summary>
        ''' The sixth week counts for every year that ends on or after the parent's sixth-week date,
        ''' including all later years.
        ''' </summary>
        Public ReadOnly Property IsSixthWeek As Boolean
            Get
                Return Me.Parent.IsSixthWeek AndAlso Me.Parent.SixthWeek <= Me.End_UJ
            End Get
        End Property

        Public ReadOnly Property SixthWeekValue As Decimal
            Get
                If Me.IsSixthWeek = False Then
                    Return 0
                Else
                    ' Aliquoting applies only when the company setting equals 1 and the sixth-week
                    ' date falls after Begin_UJ. The share is the days from that date to End_UJ,
                    ' inclusive, over TotalDaysYear. For example, 02.07 to 31.12 is 183 days, and
                    ' 183/365 = 0.5014 rounds to 0.50. A date on or before Begin_UJ gives the full
                    ' 1.
                    If Settings.Companys(Me.Parent.CompanyID).URL_AliquotSixthWeek = 1 AndAlso Me.Parent.SixthWeek > Begin_UJ Then
                        Dim dateDifference As Integer = DateDiff(DateInterval.Day, Parent.SixthWeek, Me.End_UJ, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1
                        Return Math.Round(CDec(dateDifference / Me.TotalDaysYear), 2)
                    Else
                        Return 1
                    End If
                End If
            End Get
        End Property

        Public ReadOnly Property IsSeventhWeek As Boolean
            Get
                ' The seventh week must start by End_UJ. 01.01.1900 as its end date is treated as
                ' open-ended; any other end date must not lie before Begin_UJ.
                Return Me.Parent.IsSeventhWeek AndAlso Me.Parent.SeventhWeek <= Me.End_UJ AndAlso
                (Me.Parent.SeventhWeekEnd = #1/1/1900# OrElse Not Me.Parent.SeventhWeekEnd < Me.Begin_UJ)
            End Get
        End Property

        Public ReadOnly Property SeventhWeekValue As Decimal
            Get
                ' Unlike the sixth week, the seventh week is never aliquoted; it counts as 1 or 0.
                If Me.IsSeventhWeek = False Then
                    Return 0
                Else
                    Return 1
                End If
            End Get
        End Property

        ''' <summary>
        ''' Holds the items from Begin_UJ to End. The constructor points each item back at this year
        ''' through SetParent, so the items can read the year's values.
        ''' </summary>
        Private prv_TurnusItems As List(Of TurnusItem)
        Public ReadOnly Property TurnusItems As List(Of TurnusItem)
            Get
                Return prv_TurnusItems
            End Get
        End Property

        Private prv_MaternityLeaveItems As List(Of MaternityLeaveItem)
        Public ReadOnly Property MaternityLeaveItems As List(Of MaternityLeaveItem)
            Get
                Return prv_MaternityLeaveItems
            End Get
        End Property

        Private prv_AccountLines As List(Of AccountLine)
        Public ReadOnly Property AccountLines As List(Of AccountLine)
            Get
                Return prv_AccountLines
            End Get
        End Property

        Private prv_MaternityLeaveDays As Integer
        Public ReadOnly Property MaternityLeaveDays As Integer
            Get
                Return prv_MaternityLeaveDays
            End Get
        End Property

        Private prv_Parent As VacUserInfo
        Public ReadOnly Property Parent As VacUserInfo
            Get
                Return Me.prv_Parent
            End Get
        End Property

        ''' <summary>
        ''' Carry-over at the start of the year. It is taken from Parent.Uebertrag in Start years,
        ''' from the part above the capped value in StartUnknown years, and from the caller's
        ''' TempVacOverflow in the other cases.
        ''' </summary>
        Private prv_VacOverflowBegin As Decimal
        Public ReadOnly Property VacOverflowBegin As Decimal
            Get
                Return Me.prv_VacOverflowBegin
            End Get
        End Property

        ''' <summary>
        ''' Exposes prv_VacOverflowEnd, which the closing step copies from the last turnus item's
        ''' VacOverflowClosed.
        ''' </summary>
        Private prv_VacOverflowEnd As Decimal
        Public ReadOnly Property VacOverflowClosed As Decimal
            Get
                Return Me.prv_VacOverflowEnd
            End Get
        End Property

        Private prv_IsClosed As Boolean
        Public ReadOnly Property IsClosed As Boolean
            Get
                Return Me.prv_IsClosed
            End Get
        End Property

        ''' <summary>
        ''' VacValueClosedWithOutConsumption keeps the closing entitlement before carry-over and
        ''' consumption are added, for the closing row of ToDatatable. VacValueClosedIsHalfDays
        ''' records only whether the most recent RoundToHalfDay call changed its input.
        ''' </summary>
        Private VacValueClosedWithOutConsumption As Decimal
        Private VacValueClosedIsHalfDays As Boolean = False
        Private prv_VacValueClosed As Decimal
        Public ReadOnly Property VacValueClosed As Decimal
            Get
                Return Me.prv_VacValueClosed
            End Get
        End Property

        ''' <summary>
        ''' Amount that Save books on the year's End date when the year is closed and the value is
        ''' not zero.
        ''' </summary>
        Private prv_VacOffsetClosed As Decimal
        Public ReadOnly Property VacOffsetClosed As Decimal
            Get
                Return Me.prv_VacOffsetClosed
            End Get
        End Property

        Private prv_VacDetailsClosed As String = String.Empty
        Public ReadOnly Property VacDetailsClosed As String
            Get
                Return Me.prv_VacDetailsClosed
            End Get
        End Property

        ''' <summary>
        ''' Adjustment for a year cut short at the end. It is set in the Normal_WithClosing branch
        ''' when TotalDays exceeds TrunkDays, and in the FullYear_WithoutClosing branch when
        ''' DaysTrunkEnd is positive.
        ''' </summary>
        Private prv_VacTrunkEndValue As Decimal
        Public ReadOnly Property VacTrunkEndValue As Decimal
            Get
                Return prv_VacTrunkEndValue
            End Get
        End Property

        ''' <summary>
        ''' The cases are tested in order against Begin_UJ and End, not End_UJ. A year whose worked
        ''' span has ended counts as Closed even while End_UJ is still ahead.
        ''' </summary>
        Public ReadOnly Property State As YearState
            Get
                Select Case True
                    Case Me.Begin_UJ > Now
                        Return YearState.Upcoming
                    Case Me.End < Now
                        Return YearState.Closed
                    Case Else
                        Return YearState.Running
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Order matters here. The bounds are stored first because GetRange and the day counts use
        ''' them. The first turnus item's value is set before the loop so later items can derive
        ''' their offsets from it. The closing step reads what the loop leaves behind in tmpOld,
        ''' OldVacValueClosed and OldWeeklyHours.
        ''' </summary>
        Public Sub New(Parent As VacUserInfo, CurBeginUJ As Date, CurEndUJ As Date, CurBegin As Date, curEnd As Date, CurTrunkYearType As TrunkYear, CurTurnusItems As List(Of TurnusItem), CurMaternityLeaveItems As List(Of MaternityLeaveItem), CurVacationLines As List(Of AccountLine), TempVacOverflow As Decimal, daysTrunkStart As Integer, daysTrunkEnd As Integer)
            Me.prv_Parent = Parent
            Me.prv_Begin_UJ = CurBeginUJ
            Me.prv_End_UJ = CurEndUJ
            Me.prv_Begin = CurBegin
            Me.prv_End = curEnd
            Me.prv_DaysTrunkStart = daysTrunkStart
            Me.prv_DaysTrunkEnd = daysTrunkEnd
            Me.prv_TrunkYearType = CurTrunkYearType
            Me.prv_TurnusItems = GetRange(CurTurnusItems, CurBeginUJ, Me.End)
            For Each item In Me.prv_TurnusItems
                item.SetParent(Me)
            Next

            Me.prv_MaternityLeaveItems = GetRange(CurMaternityLeaveItems, CurBeginUJ, Me.End)

            Me.prv_AccountLines = GetRange(CurVacationLines, CurBeginUJ, CurEndUJ)

            Me.prv_TotalDays = CurBeginUJ.CountDays(CurEndUJ)
            ' Start of a one-year window ending at End_UJ. For example, End_UJ 28.02.2025 goes
            ' back a year to 28.02.2024 and forward a day to 29.02.2024.
            Dim thatDateLastYear As Date = CurEndUJ.AddYears(-1).AddDays(1)
            Me.prv_TotalDaysYear = thatDateLastYear.CountDays(CurEndUJ)
            ' When IsSchalttag flags the window start but not CurBeginUJ, counting starts one day
            ' later. In the example above it starts at 01.03.2024, so the extra day of the earlier
            ' year is not counted.
            If Not CurBeginUJ.IsSchalttag AndAlso thatDateLastYear.IsSchalttag Then
                Me.prv_TotalDaysYear = (thatDateLastYear.AddDays(1)).CountDays(CurEndUJ)
            End If
            ' For StartUnknown years Begin is not used, and the worked span is counted from
            ' Begin_UJ instead.
            If Me.TrunkYearType.HasFlag(Vacation.TrunkYear.StartUnknown) Then
                Me.prv_TrunkDays = CurBeginUJ.CountDays(Me.End)
            Else
                Me.prv_TrunkDays = Me.Begin.CountDays(Me.End)
            End If

            ' tmpOld is the previous turnus item. calcOffset marks that a maternity leave started
            ' in that item, so the next offset must be built from the leave-adjusted Old* values
            ' rather than from the item itself.
            Dim tmpOld As TurnusItem = Nothing
            Dim MaternityLeaveDays As Integer = 0
            Dim calcOffset As Boolean = False

            Dim OldVacValue As Decimal
            Dim OldVacValueClosed As Decimal
            Dim OldVacConsumption As Decimal
            Dim OldWeeklyHours As Decimal
            Dim OldVacOverflow As Decimal
            Dim OldVacOverflowClosed As Decimal

            ' With no turnus items, nothing below runs: IsClosed stays False, all figures stay 0,
            ' and GetVacValueTotal throws.
            If Me.TurnusItems.Count > 0 Then
                Dim tmpTurnusItem As TurnusItem = Me.TurnusItems.First
                Select Case True
                    Case Me.TrunkYearType.HasFlag(Vacation.TrunkYear.StartUnknown)
                        ' The entitlement is capped at the carry-over, and the rest becomes the
                        ' opening overflow. With 38.5 hours, five weeks and Uebertrag 250, the
                        ' value is 192.5 and the overflow 57.5. With Uebertrag 100, the value is
                        ' 100 and the overflow 0.
                        Dim VacValue As Decimal = Math.Min(tmpTurnusItem.WeeklyHours * Me.VacWeeks, Parent.Uebertrag)
                        tmpTurnusItem.SetVacValue(VacValue.RoundDecimal(0.01, RoundType.AlwaysUp))
                        Me.prv_VacOverflowBegin = (Parent.Uebertrag - VacValue).RoundDecimal(0.01, RoundType.AlwaysUp)
                    Case Me.TrunkYearType.HasFlag(Vacation.TrunkYear.Start)
                        Dim VacValue As Decimal = tmpTurnusItem.WeeklyHours * Me.VacWeeks

                        Dim beginNew As Boolean = False

                        ' This runs only when the new-entitlement day or month differs from the
                        ' entry date. AspNeu is moved to the first occurrence on or after
                        ' Begin_UJ, and DateDiff in months counts month boundaries. For example,
                        ' Begin_UJ 01.09.2023 with a new entitlement on 01.01 gives AspNeu
                        ' 01.01.2024; that is 4 months, so beginNew is True.
                        If Not Parent.NeuerAnspruch.Day = Parent.Eintritt.Day OrElse Not Parent.NeuerAnspruch.Month = Parent.Eintritt.Month Then
                            'AspNeu mit Beginn StartJahr. Erkennen von unterjährigen Neudienstverhältnissen; weniger als 6 Monate Anspruch: Eintritt-Rumpfjahr...

                            Dim AspNeu As Date = Me.Parent.NeuerAnspruch(Me.Begin_UJ.Year)
                            If AspNeu < Me.Begin_UJ Then
                                AspNeu = AspNeu.AddYears(1)
                            End If

                            beginNew = DateDiff(DateInterval.Month, Me.Begin_UJ, AspNeu, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 6
                        End If

                        ' The entitlement is scaled to the year's share and rounded up to cents.
                        ' For example, 192.5 / 365 × 122 = 64.342 becomes 64.35.
                        If Parent.ForceCalcTrunkYear = True OrElse beginNew = True Then
                            tmpTurnusItem.SetVacValue((VacValue / CDec(prv_TotalDaysYear) * CDec(TotalDays)).RoundDecimal(0.01, RoundType.AlwaysUp))
                        Else
                            tmpTurnusItem.SetVacValue(VacValue)
                        End If

                        ' Unlike StartUnknown, a Start year takes the whole Uebertrag as its
                        ' opening overflow without capping.
                        Me.prv_VacOverflowBegin = Parent.Uebertrag
                    ' Years with no trunk, or with only an end trunk, get the full weekly hours ×
                    ' VacWeeks and the overflow passed in by the caller.
                    Case Me.TrunkYearType = Chronos.Vacation.TrunkYear.No, Me.TrunkYearType.HasFlag(Chronos.Vacation.TrunkYear.End)
                        tmpTurnusItem.SetVacValue((tmpTurnusItem.WeeklyHours * Me.VacWeeks).RoundDecimal(0.01, RoundType.AlwaysUp))
                        Me.prv_VacOverflowBegin = TempVacOverflow
                End Select
                ' Only the first item receives the opening overflow; later items obtain theirs
                ' through CalcVacOffset.
                tmpTurnusItem.SetVacOverflow(Me.prv_VacOverflowBegin)

                For Each tmpItem In Me.TurnusItems
                    'Auto-Werte fehlen? bis zur letzten Abwesenheit rechnen...!!
                    If tmpItem.End > Now.Date Then
                        ' Future consumption is added only for items ending after today. It is
                        ' unbounded when VerbrauchNachStichtag is set, limited to CalcEnd when
                        ' CalcEnd is still ahead, and skipped otherwise.
                        If Parent.VerbrauchNachStichtag Then
                            tmpItem.GetFutureConsumption()
                        ElseIf Me.Parent.CalcEnd > Now.Date Then
                            tmpItem.GetFutureConsumption(Me.Parent.CalcEnd)
                        End If
                    End If

                    ' The first item has no predecessor and keeps its own value. After a maternity
                    ' leave, the next item uses the leave's remaining value with consumption 0
                    ' instead of the previous item, and the flag is reset.
                    If Not tmpOld Is Nothing Then
                        If calcOffset Then
                            tmpItem.CalcVacOffset(OldVacValue, OldVacConsumption, OldWeeklyHours, OldVacOverflow)
                            calcOffset = False
                        Else
                            tmpItem.CalcVacOffset(tmpOld)
                        End If
                    End If

                    ' These are captured before the leave loop, so the first leave starting in
                    ' this item begins from this item's closed value.
                    OldVacValue = tmpItem.VacValue
                    OldVacValueClosed = tmpItem.VacValueClosed
                    OldVacConsumption = tmpItem.VacConsumption
                    OldWeeklyHours = tmpItem.WeeklyHours
                    OldVacOverflow = tmpItem.VacOverflow
                    OldVacOverflowClosed = tmpItem.VacOverflowClosed

                    For Each tmpML As MaternityLeaveItem In tmpItem.GetStartingMaternityItems()
                        calcOffset = True

                        ' Each leave starts from the running closed value. A second leave in the
                        ' same item therefore chains from the first leave's result.
                        tmpML.VacValue = OldVacValueClosed

                        Dim dayMaternityLeave As Integer = tmpML.DurationDays

                        'https://www.ris.bka.gv.at/GeltendeFassung.wxe?Abfrage=Bundesnormen&Gesetzesnummer=10008692&Artikel=&Paragraf=5&Anlage=&Uebergangsrecht=
                        If Me.YearlyVacAmount > 0 Then
                            ' The yearly amount is rescaled to this item's hours. For example,
                            ' 192.5 at 38.5 hours becomes 100 at 20 hours.
                            Dim tmpAmount As Decimal = Me.YearlyVacAmount
                            If Me.TurnusItems.First.WeeklyHours <> tmpItem.WeeklyHours Then
                                tmpAmount = (tmpAmount / Me.TurnusItems.First.WeeklyHours) * tmpItem.WeeklyHours
                            End If

                            ' The deduction is proportional to the leave length over TotalDays.
                            ' For example, 100 / 365 × 73 days = 20, so a closed value of 150
                            ' becomes 130 and the leave's offset is −20.
                            Dim tmpCompensation As Decimal = CDbl(tmpAmount / CDec(Me.TotalDays)) * tmpML.DurationDays
                            tmpML.VacValue = (tmpML.VacValue - tmpCompensation).RoundDecimal(0.01, RoundType.AlwaysUp)
                            tmpML.VacOffset = (tmpML.VacValue - OldVacValueClosed).RoundDecimal(0.01, RoundType.AlwaysUp)
                        End If

                        MaternityLeaveDays += dayMaternityLeave

                        ' The leave's result becomes the base for the next leave or for the next
                        ' item's offset, and its consumption is taken as 0.
                        OldVacValue = tmpML.VacValue
                        OldVacValueClosed = tmpML.VacValue
                        OldVacConsumption = 0
                    Next

                    tmpOld = tmpItem
                Next

                Me.prv_MaternityLeaveDays = MaternityLeaveDays

                ' More leave days than worked days are reported three ways: added to the parent's
                ' warnings, shown to the user and logged. The calculation carries on with the
                ' values as they are.
                If Me.MaternityLeaveDays > Me.TrunkDays Then
                    Dim warn As String = "Warnung: Mehr Karenztage als Arbeitsjahrtage. " &
                                    "Überschneidende Karenzzeiträume oder Karenz vor dem ersten Turnus?"
                    Me.Parent.Warnings.Add(warn)
                    ShowMessage.Information(warn, MessageImage.Info, "Karenzzeiten", Nothing)
                    Zensavan.WriteLine("Warnung: Mehr Karenztage als Arbeitsjahrtage. (Überschn. Karenzen; Karenz vor ATStart)", Zensavan.LineTypes.Info)
                End If

                ' The year closes when End is not after CalcEnd, when it carries the End flag, or
                ' when the vacation type is FullYear_WithClosing.
                If Not (Me.End > Me.Parent.CalcEnd AndAlso Not Me.TrunkYearType.HasFlag(Vacation.TrunkYear.End)) OrElse
                 Me.VacTypeThisYear = Vacation.VacTypes.FullYear_WithClosing Then

                    Me.prv_IsClosed = True

                    ' Weekly hours are weighted by the days worked outside leave. For example, 100
                    ' days at 40 hours plus 265 days at 20 hours over 365 days gives 9300/365 =
                    ' 25.479, which rounds up to 25.48. If no day remains outside leave, the last
                    ' item's hours are used instead.
                    Dim SummHours As Decimal = 0
                    Me.prv_YearlyVacConsumptionClosed = 0
                    For Each item As TurnusItem In Me.TurnusItems
                        Dim MaternityLeaveTemp As Integer = item.MaternityLeaveDays

                        SummHours += item.WeeklyHours * (item.DurationDays - MaternityLeaveTemp)
                        Me.prv_YearlyVacConsumptionClosed += item.VacConsumption
                    Next
                    If Me.TrunkDays - Me.MaternityLeaveDays = 0 Then
                        If Me.TurnusItems.Count > 0 Then
                            Me.prv_AverageWeeklyHours = Me.TurnusItems.Last.WeeklyHours
                        Else
                            Me.prv_AverageWeeklyHours = 0
                        End If
                    Else
                        Me.prv_AverageWeeklyHours = (SummHours / CDec(Me.TrunkDays - Me.MaternityLeaveDays)).RoundDecimal(0.01, RoundType.AlwaysUp)
                    End If

                    '-------------------------------------------------------------

                    Dim ws = 30
                    ' ws and abs are the label and figure column widths of the details text; the
                    ' separator line is ws + abs dashes long.
                    Dim abs = 7
                    Select Case Me.VacTypeThisYear
                        Case VacTypes.FullYear_WithClosing
                            Dim tmpDetails As New System.Text.StringBuilder

                            ' The first item's value is converted to average hours. For example,
                            ' 192.5 at 38.5 hours is 5 weeks, and 5 × 25.48 = 127.40.
                            If Not tmpTurnusItem.WeeklyHours = Me.AverageWeeklyHours Then
                                Me.prv_VacValueClosed = ((tmpTurnusItem.VacValue / tmpTurnusItem.WeeklyHours) * Me.AverageWeeklyHours).RoundDecimal(0.01, RoundType.AlwaysUp)
                            Else
                                Me.prv_VacValueClosed = tmpTurnusItem.VacValue
                            End If
                            tmpDetails.AppendLine(String.Format("Jahresanspruch ({0} Tage):", Me.TotalDays).PadRight(ws) & Me.prv_VacValueClosed.ToString("F2").PadLeft(abs))

                            ' MSD collects the days removed from TotalDays, namely leave days plus
                            ' the days cut at the end. newMonth only controls whether a blank line
                            ' precedes the first reduction line.
                            Dim MSD As Integer = 0 'Days that reduce the TotalDays
                            Dim newMonth As Boolean = False
                            If MaternityLeaveDays > 0 Then
                                tmpDetails.AppendLine()
                                MSD = MaternityLeaveDays
                                tmpDetails.AppendLine(String.Format("Karenztage (-{0} Tage)", MaternityLeaveDays).PadRight(ws))
                                newMonth = True
                            End If
                            If Me.TotalDays > Me.TrunkDays Then
                                If newMonth = False Then
                                    tmpDetails.AppendLine()
                                End If
                                MSD += Me.TotalDays - Me.TrunkDays
                                tmpDetails.AppendLine(String.Format("End-Rumpfjahr (-{0} Tage)", Me.TotalDays - Me.TrunkDays).PadRight(ws))
                                newMonth = True
                            End If
                            If MSD > 0 Then
                                Dim prvVacValueClosed_BeforeMatCalc = Me.prv_VacValueClosed

                                ' The value is scaled to the remaining days, then rounded to half
                                ' days when the company requires it. For example, 127.40 / 365 ×
                                ' 292 = 101.92.
                                Me.prv_VacValueClosed = ((Me.prv_VacValueClosed / Me.TotalDays) * (Me.TotalDays - MSD)).RoundDecimal(0.01, RoundType.AlwaysUp)
                                Me.prv_VacValueClosed = RoundToHalfDay(Me.prv_VacValueClosed)
                                Dim tmpMDSummeVacOffset As Decimal = 0
                                For Each Item In Me.MaternityLeaveItems
                                    tmpMDSummeVacOffset += Item.VacOffset
                                Next
                                ' The leave items' own offsets are subtracted because Save books
                                ' them separately, so the closing offset carries only the rest of
                                ' the change.
                                Me.prv_VacOffsetClosed = Me.prv_VacValueClosed - prvVacValueClosed_BeforeMatCalc - tmpMDSummeVacOffset

                                tmpDetails.AppendLine(String.Format("Jahresanspruch ({0} Tage):", Me.TotalDays - MSD).PadRight(ws) & Me.prv_VacValueClosed.ToString("F2").PadLeft(abs))
                            End If

                            ' Math.Min caps the sum at zero, so only a negative total of
                            ' carry-over and consumption lowers the value. For example, 20 + (−50)
                            ' lowers it by 30, while 20 + (−10) leaves it unchanged.
                            Dim tmpVacOverflowPlusConsumption As Decimal = Math.Min(0, Me.VacOverflowBegin + Me.YearlyVacConsumptionClosed)
                            tmpDetails.AppendLine("  + Übertrag Vorjahr:".PadRight(ws) & Me.VacOverflowBegin.ToString("F2").PadLeft(abs))
                            tmpDetails.AppendLine("  - Verbrauch:".PadRight(ws) & Me.YearlyVacConsumptionClosed.ToString("F2").PadLeft(abs))

                            VacValueClosedWithOutConsumption = Me.prv_VacValueClosed

                            Me.prv_VacValueClosed = (Me.prv_VacValueClosed + tmpVacOverflowPlusConsumption).RoundDecimal(0.01, RoundType.AlwaysUp)
                            tmpDetails.AppendLine(New String("-"c, ws + abs))
                            ' After the loop, tmpOld is the last turnus item, so the shown total
                            ' adds that item's closed overflow.
                            tmpDetails.AppendLine("Restanspruch (total):".PadRight(ws) & (Me.prv_VacValueClosed + tmpOld.VacOverflowClosed).ToString("F2").PadLeft(abs))

                            If VacValueClosedIsHalfDays Then
                                tmpDetails.AppendLine("Anspruch wurde auf halbe Tage aufgerundet.")
                            End If

                            ' When the last item's hours differ from the average, this replaces
                            ' the offset computed above with the gap between the closing value and
                            ' the last item's closed value.
                            If Me.TurnusItems.Count > 0 Then
                                Dim tmpTi = Me.TurnusItems.Last
                                If Not tmpTi.WeeklyHours = Me.AverageWeeklyHours Then
                                    Me.prv_VacOffsetClosed = Me.prv_VacValueClosed - tmpTi.VacValueClosed
                                End If
                                tmpTi = Nothing
                            End If

                            Me.prv_VacDetailsClosed = tmpDetails.ToString

                        Case VacTypes.Normal_WithClosing
                            ' After the loop, OldVacValueClosed holds the last item's closed
                            ' value, or the last leave's value if a leave started in that item. It
                            ' is rescaled to average hours only when it is positive.
                            Me.prv_VacValueClosed = OldVacValueClosed
                            If Me.prv_VacValueClosed > 0 AndAlso Not Me.AverageWeeklyHours = OldWeeklyHours Then
                                Me.prv_VacValueClosed = (Me.prv_VacValueClosed / OldWeeklyHours) * Me.AverageWeeklyHours
                            End If
                            Me.prv_VacValueClosed = Me.prv_VacValueClosed.RoundDecimal(0.01, RoundType.AlwaysUp)
                            Me.prv_VacOffsetClosed = (Me.prv_VacValueClosed - OldVacValueClosed.RoundDecimal(0.01, RoundType.AlwaysUp)).RoundDecimal(0.01, RoundType.AlwaysUp)

                            If Me.TotalDays > Me.TrunkDays AndAlso Me.TurnusItems.Count > 0 Then
                                ' This is the negative share of the days cut at the end. For
                                ' example, 192.5 / 365 × 292 − 192.5 = −38.5, which is then
                                ' rescaled to the average hours when they differ.
                                Dim VacTrunkEndValue As Decimal = (((Me.TurnusItems.First.VacValue / Me.TotalDays) * Me.TrunkDays) - Me.TurnusItems.First.VacValue)
                                If Not Me.TurnusItems.First.WeeklyHours = Me.AverageWeeklyHours Then
                                    VacTrunkEndValue = (VacTrunkEndValue / Me.TurnusItems.First.WeeklyHours) * Me.AverageWeeklyHours
                                End If
                                Me.prv_VacTrunkEndValue = VacTrunkEndValue.RoundDecimal(0.01, RoundType.AlwaysUp)

                                Me.prv_VacTrunkEndValue = RoundToHalfDay(Me.prv_VacTrunkEndValue)

                                Me.prv_VacValueClosed += Me.prv_VacTrunkEndValue
                                Me.prv_VacValueClosed = Me.prv_VacValueClosed.RoundDecimal(0.01, RoundType.AlwaysUp)

                                ' The offset is recomputed so that it includes the end-trunk
                                ' reduction added just above.
                                Me.prv_VacOffsetClosed = (Me.prv_VacValueClosed - OldVacValueClosed).RoundDecimal(0.01, RoundType.AlwaysUp)
                            End If
                        Case VacTypes.FullYear_WithoutClosing
                            ' The booked closing value stays the last closed value, with offset 0,
                            ' unless an exit trunk adjusts it below. The text breakdown is
                            ' computed independently.
                            Me.prv_VacValueClosed = OldVacValueClosed
                            Me.prv_VacOffsetClosed = 0

                            Dim tmpDetails As New System.Text.StringBuilder
                            ' This local shadows the field of the same name; the field is set
                            ' explicitly through Me further down.
                            Dim VacValueClosedWithOutConsumption = (Me.VacWeeks * Me.AverageWeeklyHours).RoundDecimal(0.01, RoundType.AlwaysUp)

                            tmpDetails.AppendLine(String.Format("Jahresanspruch ({0} * {1}):", Me.VacWeeks.ToString, Me.AverageWeeklyHours.ToString).PadRight(ws) & VacValueClosedWithOutConsumption.ToString("F2").PadLeft(abs))

                            Dim MSD As Integer = 0
                            Dim newMonth As Boolean = False
                            If Me.MaternityLeaveDays > 0 Then
                                tmpDetails.AppendLine()
                                MSD = Me.MaternityLeaveDays
                                tmpDetails.AppendLine(String.Format("Karenztage (-{0} Tage)", Me.MaternityLeaveDays.ToString).PadRight(ws))
                                newMonth = True
                            End If
                            If Me.DaysTrunkStart > 0 Then
                                If newMonth = False Then
                                    tmpDetails.AppendLine()
                                End If
                                MSD += Me.DaysTrunkStart
                                tmpDetails.AppendLine(String.Format("Rumpfjahr (-{0} Tage)", Me.DaysTrunkStart.ToString).PadRight(ws))
                                newMonth = True
                            End If
                            If Me.DaysTrunkEnd > 0 Then
                                If newMonth = False Then
                                    tmpDetails.AppendLine()
                                End If
                                MSD += Me.DaysTrunkEnd
                                tmpDetails.AppendLine(String.Format("Austritt   (-{0} Tage)", Me.DaysTrunkEnd.ToString).PadRight(ws))
                                newMonth = True
                            End If
                            Dim YearlyVacConsumptionBeforeAT As Decimal = 0

                            If MSD > 0 Then
                                Dim VacValueClosededWithoutAliquot As Decimal = VacValueClosedWithOutConsumption
                                ' Unlike the FullYear_WithClosing branch, this one scales over
                                ' TotalDaysYear. For example, 127.40 / 365 × 273 = 95.29, and
                                ' half-day rounding would raise that to 96.
                                VacValueClosedWithOutConsumption = ((VacValueClosedWithOutConsumption / Me.TotalDaysYear) * (Me.TotalDaysYear - MSD)).RoundDecimal(0.01, RoundType.AlwaysUp)
                                VacValueClosedWithOutConsumption = RoundToHalfDay(VacValueClosedWithOutConsumption)
                                Dim tmpMDSummeVacOffset As Decimal = 0
                                For Each Item In Me.MaternityLeaveItems
                                    tmpMDSummeVacOffset += Item.VacOffset
                                Next

                                tmpDetails.AppendLine(String.Format("Jahresanspruch ({0} Tage):", (Me.TotalDaysYear - MSD).ToString).PadRight(ws) & VacValueClosedWithOutConsumption.ToString("F2").PadLeft(abs))

                                If YearlyVacConsumptionBeforeAT > 0 Then
                                    tmpDetails.AppendLine("  - Konsumation vor AT-Start:".PadRight(ws) & (YearlyVacConsumptionBeforeAT).ToString("F2").PadLeft(abs))

                                    tmpDetails.AppendLine(New String("-"c, ws + abs))
                                    tmpDetails.AppendLine("Zwischensumme:".PadRight(ws) & (VacValueClosedWithOutConsumption + YearlyVacConsumptionBeforeAT).ToString("F2").PadLeft(abs))

                                    tmpDetails.AppendLine()
                                End If
                            End If

                            Dim tmpVacOverflowPlusConsumption As Decimal = Math.Min(0, Me.VacOverflowBegin + Me.YearlyVacConsumptionClosed + YearlyVacConsumptionBeforeAT)
                            tmpDetails.AppendLine("  + Übertrag Vorjahr:".PadRight(ws) & Me.VacOverflowBegin.ToString("F2").PadLeft(abs))
                            tmpDetails.AppendLine("  - Verbrauch:".PadRight(ws) & Me.YearlyVacConsumptionClosed.ToString("F2").PadLeft(abs))

                            ' The field keeps the value before carry-over and consumption, while
                            ' the local goes on to add them.
                            Me.VacValueClosedWithOutConsumption = VacValueClosedWithOutConsumption
                            VacValueClosedWithOutConsumption = (VacValueClosedWithOutConsumption + tmpVacOverflowPlusConsumption).RoundDecimal(0.01, RoundType.AlwaysUp)
                            tmpDetails.AppendLine(New String("-"c, ws + abs))
                            tmpDetails.AppendLine("Restanspruch (total):".PadRight(ws) & (VacValueClosedWithOutConsumption + tmpOld.VacOverflowClosed).ToString("F2").PadLeft(abs))

                            ' The flag can only be True here when the aliquot step above ran
                            ' RoundToHalfDay and that call changed the value.
                            If VacValueClosedIsHalfDays Then
                                VacValueClosedWithOutConsumption = RoundToHalfDay(VacValueClosedWithOutConsumption)
                                tmpDetails.AppendLine("Restanspruch (aufgerundet):".PadRight(ws) & (VacValueClosedWithOutConsumption + tmpOld.VacOverflowClosed).ToString("F2").PadLeft(abs))
                                tmpDetails.AppendLine("Anspruch wurde auf halbe Tage (auf 4 Stunden) aufgerundet.")
                            End If

                            ' With an unknown start, the breakdown is replaced by a notice that
                            ' the exit deduction must be aliquoted by hand, and no trunk value is
                            ' computed. Otherwise the trunk value is the gap to the remaining
                            ' value, so VacValueClosed ends up equal to it and the same amount
                            ' becomes the offset.
                            If Me.DaysTrunkEnd > 0 Then
                                If Me.TrunkYearType.HasFlag(Vacation.TrunkYear.StartUnknown) Then
                                    tmpDetails.Clear()
                                    tmpDetails.AppendLine(String.Format("Dienstausmaß von {0:dd.MM.yyyy} bis {1:dd.MM.yyyy} unbekannt,", CurBeginUJ, Me.Parent.ATStart.AddDays(-1)))
                                    tmpDetails.AppendLine("da der Zeitraum vorm Beginn der Aufzeichnung von ApoTimer liegt." & Environment.NewLine)
                                    tmpDetails.AppendLine("Urlaubsabzug für Austritt muss manuell aliquotiert werden.")
                                Else
                                    Me.prv_VacTrunkEndValue = (VacValueClosedWithOutConsumption - Me.prv_VacValueClosed).RoundDecimal(0.01, RoundType.AlwaysUp)
                                    Me.prv_VacValueClosed += Me.prv_VacTrunkEndValue
                                    Me.prv_VacValueClosed = Me.prv_VacValueClosed.RoundDecimal(0.01, RoundType.AlwaysUp)
                                    Me.prv_VacValueClosed = RoundToHalfDay(Me.prv_VacValueClosed)

                                    Me.prv_VacOffsetClosed = Me.prv_VacTrunkEndValue
                                End If
                            End If
                            Me.prv_VacDetailsClosed = tmpDetails.ToString
                    End Select

                    ' Copied from the last turnus item; it is only set when the year is closed.
                    Me.prv_VacOverflowEnd = tmpOld.VacOverflowClosed
                End If
            End If
        End Sub

        ''' <summary>
        ''' Does nothing unless the company setting is on, and leaves the flag untouched in that
        ''' case. Otherwise it rounds up to a multiple of 4 hours, for example 95.29 to 96, and sets
        ''' the flag according to whether the value changed.
        ''' </summary>
        Private Function RoundToHalfDay(VacValue As Decimal) As Decimal
            If Settings.Companys(Me.Parent.CompanyID).VacValueClosedIsHalfDays Then
                Dim VacToHalfDay As Decimal = (VacValue / 4).RoundDecimal(1, RoundType.AlwaysUp) * 4
                If VacToHalfDay <> VacValue Then
                    VacValue = VacToHalfDay
                    VacValueClosedIsHalfDays = True
                Else
                    VacValueClosedIsHalfDays = False
                End If
            End If
            Return VacValue
        End Function

        ''' <summary>
        ''' A closed year returns its closing value plus carry-over. An open year returns the last
        ''' leave item's value if there is one, otherwise the last turnus item's closed value, plus
        ''' that item's closed overflow. The text round-trip in the current culture rounds the
        ''' result to two decimals.
        ''' </summary>
        Public Function GetVacValueTotal() As Decimal
            Dim stg As String
            If Me.IsClosed Then
                stg = (Me.VacValueClosed + Me.VacOverflowClosed).ToString("F2")
            Else
                If Not Me.TurnusItems Is Nothing AndAlso Me.TurnusItems.Count > 0 AndAlso Not Me.TurnusItems.Last Is Nothing Then
                    If Not Me.MaternityLeaveItems Is Nothing AndAlso Me.MaternityLeaveItems.Count > 0 AndAlso Not Me.MaternityLeaveItems.Last Is Nothing Then
                        stg = (Me.MaternityLeaveItems.Last.VacValue + Me.TurnusItems.Last.VacOverflowClosed).ToString("F2")
                    Else
                        stg = (Me.TurnusItems.Last.VacValueClosed + Me.TurnusItems.Last.VacOverflowClosed).ToString("F2")
                    End If
                Else
                    Throw New NullReferenceException("no turnus in the given timeperiod")
                End If
            End If
            Return Convert.ToDecimal(stg)
        End Function

        ''' <summary>
        ''' Returns 0 when TurnusItems is Nothing or empty.
        ''' </summary>
        Public Function VacFutureConsumption() As Decimal
            Dim result As Decimal = 0
            If Not Me.TurnusItems Is Nothing Then
                For Each TurnusItem In Me.TurnusItems
                    result += TurnusItem.VacFutureConsumption
                Next
            End If
            Return result
        End Function

        ''' <summary>
        ''' The members follow the column order of ToDatatable, so a member's value can serve as a
        ''' column index.
        ''' </summary>
        Public Enum enVacYear
            Typ
            Beginn
            Ende
            Tage
            DA
            Aenderung
            Neuer_URL
            Verbrauch
            Rest
            Heuer
            Saldo
        End Enum

        ''' <summary>
        ''' Only the reference changes; stored figures are not recomputed, but members that read
        ''' Parent use the new one from then on.
        ''' </summary>
        Public Sub SetParent(parentVacUserInfo As VacUserInfo)
            Me.prv_Parent = parentVacUserInfo
        End Sub

        ''' <summary>
        ''' Each turnus row is followed by the leave rows starting in it. The first turnus row has
        ''' no change value and is marked with * for StartUnknown years. A closing row is added only
        ''' for closed years.
        ''' </summary>
        Public Function ToDatatable() As DataTable
            Dim tmpDatatable As New DataTable
            With tmpDatatable
                .Columns.Add("Typ", GetType(String))
                .Columns.Add("Beginn", GetType(DateTime))
                .Columns.Add("Ende", GetType(DateTime))
                .Columns.Add("Tage", GetType(Integer))
                .Columns.Add("DA", GetType(Decimal))
                .Columns.Add("Änderung", GetType(Decimal))
                .Columns.Add("Neuer Url", GetType(Decimal))
                .Columns.Add("Verbrauch", GetType(Decimal))
                .Columns.Add("Rest", GetType(Decimal))
                .Columns.Add("Heuer", GetType(Decimal))
                .Columns.Add("Saldo", GetType(Decimal))
            End With

            Dim first As Boolean = True
            For Each VacYearItem As TurnusItem In Me.TurnusItems
                If first Then
                    Dim tmpTyp As String = "Turnus"
                    If Me.TrunkYearType.HasFlag(Vacation.TrunkYear.StartUnknown) Then
                        tmpTyp &= "*"
                    End If

                    tmpDatatable.Rows.Add(tmpTyp, VacYearItem.Begin, VacYearItem.End, VacYearItem.DurationDays, VacYearItem.WeeklyHours, DBNull.Value, VacYearItem.VacValue, VacYearItem.VacConsumption, VacYearItem.VacOverflowClosed, VacYearItem.VacValueClosed, VacYearItem.VacOverflowClosed + VacYearItem.VacValueClosed)
                    first = False
                Else
                    tmpDatatable.Rows.Add("Turnus", VacYearItem.Begin, VacYearItem.End, VacYearItem.DurationDays, VacYearItem.WeeklyHours, VacYearItem.VacOffset, VacYearItem.VacValue, VacYearItem.VacConsumption, VacYearItem.VacOverflowClosed, VacYearItem.VacValueClosed, VacYearItem.VacOverflowClosed + VacYearItem.VacValueClosed)
                End If

                For Each ML As MaternityLeaveItem In VacYearItem.GetStartingMaternityItems
                    tmpDatatable.Rows.Add("Karenz", ML.Begin, ML.End, ML.DurationDays, DBNull.Value, ML.VacOffset, ML.VacValue, DBNull.Value, VacYearItem.VacOverflowClosed, ML.VacValue, VacYearItem.VacOverflowClosed + ML.VacValue)
                Next
            Next

            If Me.IsClosed Then
                tmpDatatable.Rows.Add("Abschluss", Me.Begin_UJ, Me.End, Me.TrunkDays, Me.AverageWeeklyHours, Me.VacOffsetClosed, Me.VacValueClosed, DBNull.Value, Me.VacOverflowClosed, Me.VacValueClosed, Me.VacOverflowClosed + Me.VacValueClosed)
                If Me.VacTypeThisYear = VacTypes.FullYear_WithClosing Then
                    ' For FullYear_WithClosing, the closing row shows the entitlement before
                    ' carry-over and consumption, plus the summed consumption, in place of the
                    ' generic values.
                    tmpDatatable.Rows(tmpDatatable.Rows.Count - 1)("Neuer Url") = Me.VacValueClosedWithOutConsumption
                    tmpDatatable.Rows(tmpDatatable.Rows.Count - 1)("Verbrauch") = Me.YearlyVacConsumptionClosed
                End If
            End If

            Return tmpDatatable
        End Function

        ''' <summary>
        ''' Answering No, or a Save that returns False, yields False. The success message appears
        ''' only after a successful save.
        ''' </summary>
        Public Function SaveWithQuestion() As Boolean
            Dim response As DialogResult
            response = ShowMessage.Question("Ausgewählten Urlaubszeitraum speichern?",
                                    "Es werden alle bereits in Zeitraum " & Me.Begin_UJ.ToShortDateString & " bis " & Me.End_UJ.ToShortDateString & " kalkulierten Werte aktualisiert.",
                                    MessageButtons.YesNo, MessageDefaultButton.Button1, MessageImage.Question)
            If response = DialogResult.No Then
                Return False
            Else
                If Me.Save() Then
                    ShowMessage.Information("Urlaubszeitraum erfolgreich gespeichert!")
                    Return True
                Else
                    Return False
                End If
            End If
        End Function

        ''' <summary>
        ''' Bookings in the year's range are flagged first, new values are written with
        ''' SetKontoValue, and the bookings still flagged are deleted last. Any early return or
        ''' exception skips the delete step, and Finally always resets the log prefix.
        ''' </summary>
        Public Function Save() As Boolean
            Try
                Zensavan.WriteLine("*** writing year " & Me.Begin_UJ.Year.ToString, Zensavan.LineTypes.Info)
                Zensavan.AddTabPrefix()

                ' A year starting after today is skipped but reported as success.
                If Me.Begin_UJ > Now.Date Then
                    Zensavan.WriteLine($"Das zu speichernde Jahr ({Me.Begin_UJ} - {Me.End_UJ}) ist in der Zukunft und wird nicht gespeichert. ", Zensavan.LineTypes.Info)
                    Return True
                End If

                If Not SetVacLinesInEditmode(Me.Parent.UID, Me.Begin_UJ, Me.End_UJ) = True Then
                    ShowMessage.Information("Setzen des Editflags bei Urlaubsbuchungen im Zeitraum " & Me.Begin_UJ.ToShortDateString & " - " & Me.End_UJ.ToShortDateString & " fehlgeschlagen.", MessageImage.Error)
                    Return False
                End If

                For Each Turnusitem In Me.TurnusItems
                    ' The item starting on Begin_UJ books the full yearly value, except in
                    ' StartUnknown years, whose value came from the carry-over. Later items book
                    ' only their offset, and zero amounts are never written.
                    If Turnusitem.Begin = Me.Begin_UJ Then
                        If Not Me.TrunkYearType.HasFlag(Vacation.TrunkYear.StartUnknown) Then
                            If Not Turnusitem.VacValue = 0 Then
                                SetKontoValue(0, Me.Parent.UID, Enums.GrundID.Urlaub, Turnusitem.Begin, Turnusitem.VacValue,
                                          Absences.AbwKommentarId.Jahresanspruch, "laut DA " & Turnusitem.WeeklyHours.ToString("F2") & " Stunden", 0)
                            End If
                        End If
                    Else
                        If Not Turnusitem.VacOffset = 0 Then
                            SetKontoValue(0, Me.Parent.UID, Enums.GrundID.Urlaub, Turnusitem.Begin, Turnusitem.VacOffset,
                                      Absences.AbwKommentarId.DA_Aenderung, "neues DA " & Turnusitem.WeeklyHours.ToString("F2") & " Stunden", 0)
                        End If
                    End If

                    ' Leave offsets are booked on the leave's begin date.
                    For Each MaternityLeave As MaternityLeaveItem In Turnusitem.GetStartingMaternityItems
                        If Not MaternityLeave.VacOffset = 0 Then
                            SetKontoValue(0, Me.Parent.UID, Enums.GrundID.Urlaub, MaternityLeave.Begin, MaternityLeave.VacOffset,
                                          Absences.AbwKommentarId.Anpassung_Kar, MaternityLeave.DurationDays.ToString("F") & " Tage", 0)
                        End If
                    Next

                Next

                If Me.IsClosed Then
                    If Not Me.VacOffsetClosed = 0 Then
                        Dim Kommentar As String = "durchscn. DA " & Me.AverageWeeklyHours.ToString("F2") & " Stunden"
                        Dim enKommID As Absences.AbwKommentarId = Absences.AbwKommentarId.None

                        ' An exit on the year's End date takes the exit comment id, and a past or
                        ' current End takes the normal closing id. Otherwise enKommID keeps None,
                        ' and the booking is written only when the chosen id is greater than zero.
                        If Me.Parent.Austritt = Me.End Then
                            Kommentar &= " (Austritt)"
                            enKommID = Absences.AbwKommentarId.Jahresabschluss_Austritt
                        ElseIf Me.End <= Now.Date Then
                            enKommID = Absences.AbwKommentarId.Jahresabschluss
                        End If
                        If enKommID > 0 Then
                            SetKontoValue(0, Me.Parent.UID, Enums.GrundID.Urlaub, Me.End, Me.VacOffsetClosed,
                                      enKommID, Kommentar, 0)
                        End If
                    End If
                End If

                ' Removes the bookings flagged at the start; on failure the method reports it and
                ' returns False after the new values have already been written.
                If Not DelVacLinesInEditmode(Me.Parent.UID, Me.Begin_UJ, Me.End_UJ) = True Then
                    ShowMessage.Information("Löschen der Urlaubsbuchungen mit Editflag im Zeitraum " & Me.Begin_UJ.ToShortDateString & " - " & Me.End_UJ.ToShortDateString & " fehlgeschlagen.", MessageImage.Error)
                    Return False
                End If

                Return True
            Catch ex As Exception
                ShowMessage.Exception(ex, "Fehler beim Speichern des Urlaubsjahres " & Begin_UJ.ToShortDateString & " - " & End_UJ.ToShortDateString)
            Finally
                Zensavan.ClearPrefix()
            End Try
            Return False
        End Function
    End Class

End Namespace
