' Shared helpers and data types for the vacation calculation. The GetRange overloads clip hour
' periods (TurnusItem), maternity leave periods and account lines to a date range, and
' CalcVacOffset carries entitlement and overflow from one period into the next. DoAutoCalc checks
' the company's VacMode and then either calls the stored-procedure path or builds and saves a
' VacUserInfo. A TurnusItem must get SetParent to a VacYear before anything reads consumption,
' maternity days or the hours-change offset, because those members reach Parent and Parent.Parent.
' Items in a year are walked in list order, and each offset depends on the items before it.
Imports System.ComponentModel
Imports Base.ShowMessage
Imports Base.Extensions
Imports Chronos.Absences
Imports Chronos.Persons
Imports Chronos.Query.Abwesenheit
Imports Chronos.Query.Flags
Imports Chronos.Query.Vacation
Imports Chronos.Settings.Settings

Namespace Vacation
''' <summary>
''' Allgemeine funktionen und Enums für das Urlaubssystem.
''' </summary>
Public Module Vacation

  ''' <summary>
  ''' Default count of vacation weeks per year.
  ''' </summary>
  Public Const DEFAULT_VACWEEKS As Decimal = 5D

  Public Function IsVacAutoVac(UID As Integer) As Boolean
    Return GetIsVacAutoCalc(UID)
  End Function

  ''' <summary>
  ''' Only tests whether the company's VacRoundMode is nonzero, not its size. When it is set, the
  ''' value is rounded up to the next half, so 2.1 becomes Ceiling(4.2)/2 = 2.5 and -2.1 becomes
  ''' Ceiling(-4.2)/2 = -2.0. When it is zero the value is returned unchanged.
  ''' </summary>
  Public Function ToRoundedValue(value As Decimal, companyId As Integer) As Decimal
    Dim vacRoundMod As Decimal = CDec(Companys(companyId).VacRoundMode / 100)
    If vacRoundMod <> 0D Then
      Return Math.Ceiling(value * 2D) / 2D
    Else
      Return value
    End If
  End Function

  Public Function ToRoundedValue(value As Double, companyId As Integer) As Decimal
    Return ToRoundedValue(CDec(value), companyId)
  End Function


  Public Function LastAutoCalcDate(UID As Integer) As DateTime
    Return GetUserFlag_Date(UID, UserFlags.VacCalced)
  End Function

  Public Function VacMode(CompanyNr As Integer) As VacModes
    Return Companys(CompanyNr).VacMode_Till2020
  End Function

  ''' <summary>
  ''' Returns True only after ResetRecalcDate ran. It returns False for users without automatic
  ''' calculation, and also on an exception, which is shown to the user instead of being rethrown.
  ''' </summary>
  Public Function ResetCalcDate(UID As Integer) As Boolean
    Try
      If Not IsVacAutoVac(UID) Then Return False
      ResetRecalcDate(UID)
      Return True
    Catch ex As Exception
      ShowMessage.Exception(ex, "Fehler beim Aktualisieren des letzten autom. Urlaubsberechnungsdatums.")
    End Try
    Return False
  End Function

  ''' <summary>
  ''' Returns Nothing when auto-calculation is off, in the Old mode even when the stored procedure
  ''' succeeds, when today was already calculated, and after a shown exception. Only the New mode
  ''' returns the freshly saved VacUserInfo.
  ''' </summary>
  Public Function DoAutoCalc(UID As Integer, CompanyNr As Integer) As VacUserInfo
    Try
      If Not IsVacAutoVac(UID) Then Return Nothing
      Dim mode As VacModes = VacMode(CompanyNr)
      Dim userInfo As VacUserInfo = Nothing

      Select Case mode
        Case VacModes.Old
          'für Daten vor 1.1.2021
          sp_SetAnnualVacation(UID, Now, False)
        Case VacModes.[New]
          'für Daten ab 1.1.2021
          Dim LastCalcDate As DateTime = LastAutoCalcDate(UID)

          ' Comparing against today's date limits the New-mode recalculation to once per day.
          ' SetLastAutoCalcDate runs after Save, so a failed save leaves the date unchanged and
          ' the next call tries again.
          If LastCalcDate < Now.Date Then
            userInfo = New VacUserInfo(UID)
            userInfo.Save()
            userInfo.SetLastAutoCalcDate()
            Return userInfo
          End If
      End Select

    Catch ex As Exception
      ShowMessage.Exception(ex, "Fehler bei automatischer Urlaubsberechnung.")
    End Try
    Return Nothing
  End Function

  ''' <summary>
  ''' Keeps every item that overlaps Start..End inclusively and clips its bounds to the range. Each
  ''' kept item is rebuilt through the constructor, so its account lines and consumption are
  ''' recomputed for the clipped span. Parent, VacValue, offset and overflow are not carried over.
  ''' </summary>
  Public Function GetRange(TurnusItems As List(Of TurnusItem), Start As Date, [End] As Date) As List(Of TurnusItem)
    Dim ret As New List(Of TurnusItem)

    For Each turnItem In TurnusItems
      If turnItem.Begin <= [End] AndAlso turnItem.End >= Start Then ret.Add(New TurnusItem(turnItem.Begin.Max(Start), turnItem.End.Min([End]), turnItem.WeeklyHours, turnItem.AccountLines))
    Next

    Return ret
  End Function

  ''' <summary>
  ''' Same clipping for maternity periods; the copies start with VacValue zero.
  ''' </summary>
  Public Function GetRange(MaternityLeaveItems As List(Of MaternityLeaveItem), Start As Date, [End] As Date) As List(Of MaternityLeaveItem)
    Dim ret As New List(Of MaternityLeaveItem)

    For Each MatItem In MaternityLeaveItems
      If MatItem.Begin <= [End] AndAlso MatItem.End >= Start Then ret.Add(New MaternityLeaveItem(MatItem.Begin.Max(Start), MatItem.End.Min([End])))
    Next

    Return ret
  End Function

  ''' <summary>
  ''' Returns new AccountLine copies of the lines whose date passes Between for the range.
  ''' </summary>
  Public Function GetRange(AccountLines As List(Of AccountLine), Start As Date, [End] As Date) As List(Of AccountLine)
    Dim ret As New List(Of AccountLine)

    For Each accLine In AccountLines
      If accLine.Date.Between(Start, [End]) Then ret.Add(New AccountLine(accLine.RowType, accLine.Date, accLine.Value, accLine.AbwKommentarID, accLine.ManKommentar))
    Next

    Return ret
  End Function

  ''' <summary>
  ''' An empty list gives 0.
  ''' </summary>
  Public Function SumValues(AccountLines As List(Of AccountLine)) As Decimal
    Dim ret As Decimal
    For Each accLine In AccountLines
      ret += accLine.Value
    Next

    Return ret
  End Function

  ''' <summary>
  ''' One span of constant weekly hours inside a VacYear. It holds the entitlement (VacValue), the
  ''' overflow carried from earlier spans, booked and future consumption, and the account lines that
  ''' fall inside the span.
  ''' </summary>
  Public Class TurnusItem
    Private prv_Begin As Date
    Private prv_End As Date
    Private prv_WeeklyHours As Decimal
    Private prv_VacValue As Decimal
    Private prv_VacOffset As Decimal
    Private prv_DurationDays As Decimal
    Private prv_AccountLines As List(Of AccountLine)
    Private prv_VacConsumption As Decimal
    Private prv_VacFutureConsumption As Decimal
    Private prv_Parent As VacYear
    Private prv_VacOverflow As Decimal

    Public ReadOnly Property Begin As Date
      Get
        Return prv_Begin
      End Get
    End Property

    Public ReadOnly Property [End] As Date
      Get
        Return prv_End
      End Get
    End Property

    Public ReadOnly Property WeeklyHours As Decimal
      Get
        Return prv_WeeklyHours
      End Get
    End Property

    Public ReadOnly Property VacValue As Decimal
      Get
        Return prv_VacValue
      End Get
    End Property

    Public Sub SetVacValue(value As Decimal)
      prv_VacValue = value
    End Sub

    ''' <summary>
    ''' Entitlement after absorbing consumption against the overflow first. For example, VacValue
    ''' 20, VacOverflow 3 and consumption -5 give remaining -2, so the result is 18. Together with
    ''' VacOverflowClosed the sum always equals VacValue + VacOverflow + VacConsumption. Reading it
    ''' needs a Parent, because it reads VacConsumption.
    ''' </summary>
    Public ReadOnly Property VacValueClosed As Decimal
      Get
        If VacConsumption = 0D Then
          If VacOverflow >= 0D Then
            Return VacValue
          Else
            Return VacValue + VacOverflow
          End If
        Else
          Dim remaining As Decimal = VacOverflow + VacConsumption
          If remaining > 0D Then
            Return VacValue
          Else
            Return VacValue + remaining
          End If
        End If
      End Get
    End Property

    Public ReadOnly Property VacOffset As Decimal
      Get
        Return prv_VacOffset
      End Get
    End Property

    Public ReadOnly Property DurationDays As Decimal
      Get
        Return prv_DurationDays
      End Get
    End Property

    Public ReadOnly Property AccountLines As List(Of AccountLine)
      Get
        Return prv_AccountLines
      End Get
    End Property

    ''' <summary>
    ''' Booked consumption plus whatever GetFutureConsumption last stored. Throws when SetParent has
    ''' not been called, even though the sum itself does not read Parent.
    ''' </summary>
    Public ReadOnly Property VacConsumption As Decimal
      Get
        If Parent Is Nothing Then Throw New NullReferenceException("Turnusitem has no parent.")
        Return prv_VacConsumption + VacFutureConsumption
      End Get
    End Property

    Public ReadOnly Property VacFutureConsumption As Decimal
      Get
        Return prv_VacFutureConsumption
      End Get
    End Property

    Public ReadOnly Property Parent As VacYear
      Get
        Return prv_Parent
      End Get
    End Property

    Public ReadOnly Property VacOverflow As Decimal
      Get
        Return prv_VacOverflow
      End Get
    End Property

    Public Sub SetVacOverflow(value As Decimal)
      prv_VacOverflow = value
    End Sub

    ''' <summary>
    ''' Overflow left after consumption, never below zero. With overflow 3 and consumption -1 it is
    ''' 2; with consumption -5 it is 0, and the shortfall shows up in VacValueClosed instead.
    ''' </summary>
    Public ReadOnly Property VacOverflowClosed As Decimal
      Get
        Dim ret As Decimal
        If VacConsumption = 0D Then
          If VacOverflow >= 0D Then
            ret = VacOverflow
          Else
            ret = 0D
          End If
        Else
          Dim remaining As Decimal = VacOverflow + VacConsumption
          If remaining > 0D Then
            ret = remaining
          Else
            ret = 0D
          End If
        End If
        Return ret
      End Get
    End Property

    Public Sub SetParent(parentVacYear As VacYear)
      prv_Parent = parentVacYear
    End Sub

    ''' <summary>
    ''' Dates are cut to midnight before the account lines are clipped, so time parts never exclude
    ''' a line on a boundary day. VacValue, offset, overflow and future consumption start at zero.
    ''' </summary>
    Public Sub New(Begin As Date, [End] As Date, WeeklyHours As Decimal, AccLines As List(Of AccountLine))
      prv_Begin = Begin.Date
      prv_End = [End].Date
      prv_AccountLines = GetRange(AccLines, prv_Begin, prv_End)
      prv_DurationDays = prv_Begin.CountDays(prv_End)
      prv_WeeklyHours = WeeklyHours

      Dim consumption As Decimal = 0D
      ' Only Vacation rows and Account rows commented as Pauschale or manuelle_Korr count as
      ' consumption; every other account row is kept in AccountLines but ignored here.
      For Each accLine In prv_AccountLines
        Select Case accLine.RowType
          Case AccountRowType.Vacation
            consumption += accLine.Value
          Case AccountRowType.Account
            Select Case accLine.AbwKommentarID
              Case AbwKommentarId.Pauschale, AbwKommentarId.manuelle_Korr
                consumption += accLine.Value
            End Select
        End Select
      Next
      prv_VacConsumption = consumption
    End Sub

    ''' <summary>
    ''' Returns the parent's maternity items whose begin date lies inside this span, regardless of
    ''' where they end.
    ''' </summary>
    Public Function GetStartingMaternityItems() As List(Of MaternityLeaveItem)
      If Parent Is Nothing Then Throw New NullReferenceException("TurnusItem has no parent.")
      Dim ret As New List(Of MaternityLeaveItem)

      For Each matItem In Parent.MaternityLeaveItems
        If matItem.Begin.Between(prv_Begin, prv_End) Then ret.Add(matItem)
      Next

      Return ret
    End Function

    ''' <summary>
    ''' Adds the days of each parent maternity item that overlaps this span, counted only over the
    ''' overlap. Two items that overlap each other are counted twice.
    ''' </summary>
    Public Function MaternityLeaveDays() As Integer
      If Parent Is Nothing Then Throw New NullReferenceException("Turnusitem has no parent.")
      Dim ret As Integer

      For Each matItem In Parent.MaternityLeaveItems
        If matItem.Begin <= prv_End AndAlso matItem.End >= prv_Begin Then ret += matItem.Begin.Max(prv_Begin).CountDays(matItem.End.Min(prv_End))
      Next

      Return ret
    End Function

    ''' <summary>
    ''' Passes the previous item's raw VacOverflow, not VacOverflowClosed, into the
    ''' PreVacOverflowClosed parameter.
    ''' </summary>
    Public Sub CalcVacOffset(PreviousTI As TurnusItem)
      CalcVacOffset(PreviousTI.VacValue, PreviousTI.VacConsumption, PreviousTI.WeeklyHours, PreviousTI.VacOverflow)
    End Sub

    ''' <summary>
    ''' Carries the previous span's result into this one. A zero overflow adds consumption to the
    ''' value. A negative overflow is folded into the value and then reset to zero. A positive
    ''' overflow absorbs consumption first.
    ''' </summary>
    Public Sub CalcVacOffset(VacValue As Decimal, VacConsumption As Decimal, WeeklyHours As Decimal, PreVacOverflowClosed As Decimal)
      Select Case PreVacOverflowClosed
        Case 0D
          prv_VacValue = (VacValue + VacConsumption).RoundDecimal(0.01, RoundType.Normal)
          prv_VacOverflow = PreVacOverflowClosed
        Case Is < 0D
          prv_VacValue = (VacValue + PreVacOverflowClosed + VacConsumption).RoundDecimal(0.01, RoundType.Normal)
          prv_VacOverflow = 0D
        ' Example: value 20, overflow 3, consumption -1 gives remaining 2, so the value stays 20
        ' and the overflow becomes 2. With consumption -5, remaining is -2, so the value becomes
        ' 18 and the overflow 0.
        Case Is > 0D
          Dim remaining As Decimal = (PreVacOverflowClosed + VacConsumption).RoundDecimal(0.01, RoundType.Normal)
          If remaining > 0D Then
            prv_VacValue = VacValue
            prv_VacOverflow = remaining
          Else
            prv_VacValue = (VacValue + remaining).RoundDecimal(0.01, RoundType.Normal)
            prv_VacOverflow = 0D
          End If
      End Select

      ' An offset is only computed when the weekly hours change between the spans. Otherwise
      ' VacOffset keeps its earlier value.
      If WeeklyHours <> Me.WeeklyHours Then
        Dim oldVacValue As Decimal = prv_VacValue

        Select Case Parent.VacTypeThisYear
          Case VacTypes.Normal_WithClosing, VacTypes.FullYear_WithClosing
            ' Rescales proportionally to the hours. For example, 20 at 40 h becomes 15 at 30 h and
            ' the offset is -5. A value of zero or below is left as it is and gets no offset.
            If oldVacValue > 0D Then
              prv_VacValue = (prv_VacValue / WeeklyHours * Me.WeeklyHours).RoundDecimal(0.01, Parent.Parent.VacOffsetRoundMode)
              prv_VacOffset = (prv_VacValue - oldVacValue).RoundDecimal(0.01, RoundType.Normal)
            End If

          ' Recomputes the whole year's entitlement twice: once as if the previous span's hours
          ' ran to year end, and once with this span's hours from here on. The difference becomes
          ' the offset.
          Case VacTypes.FullYear_WithoutClosing
            Dim previousItem As TurnusItem = Nothing
            ' Finds the item directly before this one in the parent list. The code below reads
            ' previousItem.WeeklyHours, so it needs an earlier item.
            For Each item In Parent.TurnusItems
              If item Is Me Then Exit For
              previousItem = item
            Next

            Dim matDays As Decimal = 0D
            Dim prevVacSum As Decimal = 0D
            Dim daysSum As Decimal = 0D
            Dim reachedPrevious As Boolean = False
            For Each item In Parent.TurnusItems
              If item Is previousItem Then reachedPrevious = True
              matDays = item.MaternityLeaveDays()
              If item Is previousItem Then matDays = 0D
              If Not reachedPrevious Then
                ' Each earlier span contributes VacWeeks × hours / TotalDaysYear × its days
                ' without maternity leave, rounded to 0.01 after every step.
                prevVacSum += Parent.VacWeeks * item.WeeklyHours / Parent.TotalDaysYear * (item.DurationDays - item.MaternityLeaveDays())
                prevVacSum = prevVacSum.RoundDecimal(0.01, RoundType.Normal)
                daysSum += item.DurationDays
              End If
            Next
            ' The days after the earlier spans (less DaysTrunkStart and the previous item's
            ' maternity days) are priced at the previous item's hours.
            prevVacSum += Parent.VacWeeks * previousItem.WeeklyHours / Parent.TotalDaysYear * (Parent.TotalDaysYear - Parent.DaysTrunkStart - daysSum - previousItem.MaternityLeaveDays())
            prevVacSum = prevVacSum.RoundDecimal(0.01, RoundType.Normal)

            Dim curVacSum As Decimal = 0D
            Dim reachedCurrent As Boolean = False
            matDays = 0D
            daysSum = 0D
            For Each item In Parent.TurnusItems
              If item Is Me Then reachedCurrent = True
              matDays = item.MaternityLeaveDays()
              If item Is Me Then matDays = 0D
              If Not reachedCurrent Then
                curVacSum += Parent.VacWeeks * item.WeeklyHours / Parent.TotalDaysYear * (item.DurationDays - item.MaternityLeaveDays())
                daysSum += item.DurationDays
              End If
            Next
            ' Unlike prevVacSum, this span's maternity days are not deducted and the sum is
            ' rounded only once.
            curVacSum += Parent.VacWeeks * Me.WeeklyHours / Parent.TotalDaysYear * (Parent.TotalDaysYear - Parent.DaysTrunkStart - daysSum)
            curVacSum = curVacSum.RoundDecimal(0.01, RoundType.Normal)

            ' Example with VacWeeks 5, TotalDaysYear 365, DaysTrunkStart 0, a 40 h span of 100
            ' days and then this 20 h span. prevVacSum is 200, curVacSum is 54.79 + 72.60 =
            ' 127.40, so the offset is -72.60 before VacOffsetRoundMode is applied.
            prv_VacOffset = (curVacSum - prevVacSum).RoundDecimal(0.01, Parent.Parent.VacOffsetRoundMode)
            prv_VacValue += prv_VacOffset
        End Select
      End If
    End Sub

    Public Sub GetFutureConsumption()
      GetFutureConsumption(Me.End)
    End Sub

    ''' <summary>
    ''' Starts at tomorrow or Begin, whichever is later, so only days after today are queried. The
    ''' result is stored and then feeds VacConsumption. This needs Parent and Parent.Parent for the
    ''' UID.
    ''' </summary>
    Public Sub GetFutureConsumption(endDate As Date)
      prv_VacFutureConsumption = GetVacFutureConsumption(Parent.Parent.UID, Begin.Max(Now.AddDays(1).Date), endDate.Date)
    End Sub
  End Class

  ''' <summary>
  ''' A maternity leave span with dates cut to midnight. VacValue and VacOffset are left for callers
  ''' to fill in.
  ''' </summary>
  Public Class MaternityLeaveItem
    Private prv_Begin As Date
    Private prv_End As Date
    Private prv_DurationDays As Integer
    Private prv_VacValue As Decimal
    Public VacOffset As Decimal

    Public ReadOnly Property Begin As Date
      Get
        Return prv_Begin
      End Get
    End Property

    Public ReadOnly Property [End] As Date
      Get
        Return prv_End
      End Get
    End Property

    Public ReadOnly Property DurationDays As Integer
      Get
        Return prv_DurationDays
      End Get
    End Property

    Public Sub New(Begin As Date, [End] As Date)
      prv_Begin = Begin.Date
      prv_End = [End].Date
      prv_DurationDays = prv_Begin.CountDays(prv_End)
    End Sub

    Public Property VacValue As Decimal
      Get
        Return prv_VacValue
      End Get
      Set(value As Decimal)
        prv_VacValue = value
      End Set
    End Property
  End Class

  ''' <summary>
  ''' Read-only account entry with its date cut to midnight. RowType and AbwKommentarID decide
  ''' whether TurnusItem counts it as consumption.
  ''' </summary>
  Public Class AccountLine
    Private prv_RowType As AccountRowType
    Private prv_Date As Date
    Private prv_Value As Decimal
    Private prv_AbwKommentarID As AbwKommentarId
    Private prv_ManKommentar As String

    Public ReadOnly Property RowType As AccountRowType
      Get
        Return prv_RowType
      End Get
    End Property

    Public ReadOnly Property [Date] As Date
      Get
        Return prv_Date
      End Get
    End Property

    Public ReadOnly Property Value As Decimal
      Get
        Return prv_Value
      End Get
    End Property

    Public ReadOnly Property AbwKommentarID As AbwKommentarId
      Get
        Return prv_AbwKommentarID
      End Get
    End Property

    Public ReadOnly Property ManKommentar As String
      Get
        Return prv_ManKommentar
      End Get
    End Property

    Public Sub New(eRowType As AccountRowType, dDate As Date, dValue As Decimal, AbwKommentarID As AbwKommentarId, strManKommentar As String)
      prv_RowType = eRowType
      prv_Date = dDate.Date
      prv_Value = dValue
      prv_AbwKommentarID = AbwKommentarID
      prv_ManKommentar = strManKommentar
    End Sub
  End Class

  Public Enum AccountRowType
    Account = 1
    Vacation = 2
  End Enum

  Public Enum TrunkEndType
    <Description("automatisch")>
    Auto = 0
    <Description("nicht aliquotieren")>
    NoTruncate = 1
    <Description("aliquotieren")>
    TruncCalcEnd = 2
  End Enum

  ''' <summary>
  ''' Combined members are bit unions: StartEnd = Start | End and StartEndUnknown = StartUnknown |
  ''' EndUnknown. Because No is 0, HasFlag(No) is true for every value.
  ''' </summary>
  <Flags>
  Public Enum TrunkYear
    <Description("Voll")>
    No = 0
    <Description("Start")>
    Start = 2
    <Description("Ende")>
    [End] = 4
    <Description("Start/Ende")>
    StartEnd = 6
    <Description("Start/Ende bekannt")>
    StartEndKnown = 8
    <Description("Start unbekannt")>
    StartUnknown = 16
    <Description("Ende unbekannt")>
    EndUnknown = 32
    <Description("Start/Ende unbekannt")>
    StartEndUnknown = 48
  End Enum

  Public Enum VacModes
    <Description("Typ 1")>
    Old = 0
    <Description("Typ 2")>
    [New] = 1
  End Enum

  ''' <summary>
  ''' CalcVacOffset switches on these. The two WithClosing types rescale by the hours ratio, while
  ''' FullYear_WithoutClosing recomputes the annual sum.
  ''' </summary>
  Public Enum VacTypes
    <Description("Resturlaub am Ende des Urlaubsjahres mit Durchschnittszehntel aliquotieren")>
    Normal_WithClosing = 0
    <Description("Jahresurlaub am Ende des Urlaubsjahres an Durchschnittszehntel anpassen")>
    FullYear_WithClosing = 1
    <Description("Jahresurlaub während des Urlaubsjahres an Durchschnittszehntel anpassen")>
    FullYear_WithoutClosing = 2
  End Enum

  Public Enum YearState
    <Description("Unbekannt")>
    Unknown = 0
    <Description("vergangen")>
    Closed = 1
    <Description("laufend")>
    Running = 2
    <Description("geplant")>
    Upcoming = 3
  End Enum
End Module


End Namespace
