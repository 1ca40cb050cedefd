' Computes how many hours one employee works over the averaging period that contains a given date,
' and groups those hours into weeks. The constructor reads the employee's row: company, entry date
' and an optional custom period start. It then calls LoadOnDate, which works out the period bounds
' from the contract's unit, loads shift plans, confirmed deviations, absences, replacement
' deviations and night duties, and walks each day, taking hours from one source by priority. Every
' item passes through Add or AddND, which file it into a DRWeek and update the running sums.
' Results are cached between LoadOnDate calls and read back as sums, weekly averages, a table or
' warnings.
Imports Base
Imports Base.Extensions

Public Class Durchrechnung

    ''' <summary>
    ''' Records which source filled the current day in LoadOnDate's loop; the regular Turnus step
    ''' runs only while the value is still None.
    ''' </summary>
    Private Enum DayType
        None
        Dev
        RepDev
        Abs
        Tur
    End Enum

    ''' <summary>
    ''' Hours credited for each night duty in TotalSum; AverageWeeklyHoursInclBD adds the same 14
    ''' hours per night duty.
    ''' </summary>
    Public Const HoursND As Decimal = 14D

    Private prv_UserID As Integer
    Private prv_Eintritt As Date
    Private prv_DRStart As Date
    Private prv_CompanyID As Integer
    Private prv_Absences As List(Of Chronos.Absences.Absence)
    Private prv_Deviations As List(Of Chronos.Deviations.DeviationLine)
    Private prv_RepDeviations As List(Of Chronos.Deviations.RepDeviation)
    Private prv_Turnusse As List(Of Chronos.Turnus.TurnusItem)
    Private prv_Nachtdienste As List(Of Date)
    Private prv_KVitem As KVItem
    Private prv_Begin As Date
    Private prv_End As Date
    ''' <summary>
    ''' Set only by the constructor; LoadOnDate receives its date as a parameter and does not update
    ''' this field.
    ''' </summary>
    Private prv_CurrDate As Date
    ''' <summary>
    ''' Turnus valid on the date of the last full load; LoadOnDate compares the Turnus it finds
    ''' against this to decide whether to recompute.
    ''' </summary>
    Private prv_CurrTurnus As Chronos.Turnus.TurnusItem
    ''' <summary>
    ''' Weeks and the three sums below are filled only through Add and AddND, and reset only at the
    ''' start of a full reload or when no averaging applies.
    ''' </summary>
    Private prv_DrWeeks As List(Of DRWeek)
    Private prv_TimeSum As Decimal
    Private prv_BDSum As Decimal
    Private prv_NDCount As Integer

    Public ReadOnly Property UserID As Integer
        Get
            Return prv_UserID
        End Get
    End Property

    Public ReadOnly Property Eintritt As Date
        Get
            Return prv_Eintritt
        End Get
    End Property

    Public ReadOnly Property DRStart As Date
        Get
            Return prv_DRStart
        End Get
    End Property

    Public ReadOnly Property CompanyID As Integer
        Get
            Return prv_CompanyID
        End Get
    End Property

    Public ReadOnly Property Absences As List(Of Chronos.Absences.Absence)
        Get
            Return prv_Absences
        End Get
    End Property

    Public ReadOnly Property Deviations As List(Of Chronos.Deviations.DeviationLine)
        Get
            Return prv_Deviations
        End Get
    End Property

    Public ReadOnly Property DeviationsRep As List(Of Chronos.Deviations.RepDeviation)
        Get
            Return prv_RepDeviations
        End Get
    End Property

    Public ReadOnly Property Turnusse As List(Of Chronos.Turnus.TurnusItem)
        Get
            Return prv_Turnusse
        End Get
    End Property

    Public ReadOnly Property Nachtdienste As List(Of Date)
        Get
            Return prv_Nachtdienste
        End Get
    End Property

    Public ReadOnly Property KVitem As KVItem
        Get
            Return prv_KVitem
        End Get
    End Property

    ''' <summary>
    ''' True only when the count matching the active unit is positive; for example, unit Week with
    ''' DrInWeeks 0 gives False even if DrInMonths is 3.
    ''' </summary>
    Public ReadOnly Property HasDR As Boolean
        Get
            If KVitem IsNot Nothing Then
                If (KVitem.DrUnit = Chronos.DrUnit.Week AndAlso KVitem.DrInWeeks > 0) OrElse
                   (KVitem.DrUnit = Chronos.DrUnit.Month AndAlso KVitem.DrInMonths > 0) Then
                    Return True
                End If
            End If
            Return False
        End Get
    End Property

    Public Property Begin As Date
        Get
            Return prv_Begin
        End Get
        Set(value As Date)
            prv_Begin = value
        End Set
    End Property

    Public Property [End] As Date
        Get
            Return prv_End
        End Get
        Set(value As Date)
            prv_End = value
        End Set
    End Property

    Public ReadOnly Property CurrDate() As Date
        Get
            Return prv_CurrDate
        End Get
    End Property

    Public ReadOnly Property CurrTurnus As Chronos.Turnus.TurnusItem
        Get
            Return prv_CurrTurnus
        End Get
    End Property

    Public ReadOnly Property DrWeeks As List(Of DRWeek)
        Get
            Return prv_DrWeeks
        End Get
    End Property

    Public ReadOnly Property DrUnit As DrUnit
        Get
            If KVitem IsNot Nothing Then Return KVitem.DrUnit
            Return Chronos.DrUnit.Week
        End Get
    End Property

    Public ReadOnly Property DrInWeeks As Integer
        Get
            If KVitem IsNot Nothing AndAlso KVitem.DrInWeeks > 0 Then Return KVitem.DrInWeeks
            Return 0
        End Get
    End Property

    Public ReadOnly Property DrInMonths As Integer
        Get
            If KVitem IsNot Nothing AndAlso KVitem.DrInMonths > 0 Then Return KVitem.DrInMonths
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Inclusive day count: Begin and End 27 days apart give 27 + 1 = 28 days, which is four weeks
    ''' in the averages.
    ''' </summary>
    Public ReadOnly Property DrDuration() As Decimal
        Get

            Return DateDiff(DateInterval.Day, Begin, [End]) + 1

        End Get
    End Property

    Public ReadOnly Property TimeSum As Decimal
        Get
            Return prv_TimeSum
        End Get
    End Property

    Public ReadOnly Property BDSum As Decimal
        Get
            Return prv_BDSum
        End Get
    End Property

    Public ReadOnly Property NDCount As Integer
        Get
            Return prv_NDCount
        End Get
    End Property

    ''' <summary>
    ''' Example: TimeSum 150, BDSum 20 and 2 night duties give 150 + 20 + 2 × 14 = 198.
    ''' </summary>
    Public ReadOnly Property TotalSum As Decimal
        Get
            Return TimeSum + BDSum + (NDCount * HoursND)
        End Get
    End Property

    Public Sub New(ByVal userID_ As Integer, ByVal currDate_ As Date)
        Me.New(userID_, currDate_, Nothing)
    End Sub

    ''' <summary>
    ''' Reads the employee row by fixed column positions 4, 19, 38 and 39, builds a KVItem for the
    ''' company when none is passed, and loads the period for currDate_. Any error, including a
    ''' missing employee, is shown by the Catch, and the object stays partly filled.
    ''' </summary>
    Public Sub New(ByVal userID_ As Integer, ByVal currDate_ As Date, ByVal kvItem_ As KVItem)
        prv_UserID = userID_
        prv_KVitem = kvItem_
        prv_CurrDate = currDate_

        prv_DrWeeks = New List(Of DRWeek)

        Try
            Dim dtMember As DataTable = Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetMember(userID_)
            If dtMember.HasRows Then
                With dtMember.Rows(0)
                    prv_CompanyID = DirectCast(.Item(4), Integer)
                    prv_Eintritt = .Item(19)
                    ' Only a value of 1 in column 38 makes column 39 the period start; otherwise
                    ' the entry date anchors the first period.
                    Dim useDRStart As Boolean = DirectCast(.Item(38), Integer) = 1
                    Dim drStartDate As Date = .Item(39)
                    If useDRStart Then
                        prv_DRStart = drStartDate
                    Else
                        prv_DRStart = Me.Eintritt
                    End If
                    ' A KVItem must exist here because LoadOnDate writes KVitem.KVID without
                    ' checking for Nothing.
                    If prv_KVitem Is Nothing Then prv_KVitem = New KVItem(CompanyID, 0)
                End With
            Else
                ' Thrown inside the Try, so the Catch below reports it and it does not reach the
                ' caller.
                Throw New ArgumentNullException($"Sub New Durchrechnung(): Mitarbeiter (ID {userID_.ToString}) existiert nicht.")
            End If

            LoadOnDate(currDate_)

        Catch ex As Exception
            ShowMessage.ShowMessage.Exception(ex, "Durchrechnung.New: Fehler für MitarbeiterID " & UserID.ToString)
        End Try
    End Sub

    Public Sub LoadOnDate(ByVal currDate_ As Date)
        Dim sw As New Zensavan.StopWatch
        DirectCast(sw, Stopwatch).Start()
        Zensavan.WriteLine("*** Calculate 'Durchrechnung' for UserID: " & UserID.ToString & " started.", Zensavan.LineTypes.Start)
        Zensavan.AddTabPrefix()
        Try

            Dim loadTeilNachtdienste As Boolean = False
            ' Querying with currDate_ as both bounds returns the Turnus valid on that day;
            ' Turnusse(0) is treated as that Turnus.
            prv_Turnusse = Chronos.Query.Turnus.mdlQuery_Turnus.GetTurnusseBetweenDates(UserID, Chronos.Query.Turnus.mdlQuery_Turnus.IdType.UserId, currDate_, currDate_)
            If prv_Turnusse.Count > 0 Then
                ' Everything is reloaded when the Turnus valid on currDate_ differs from the
                ' one cached at the end of the last load, when currDate_ lies outside the loaded
                ' period, or when there is no averaging.
                If CurrTurnus Is Nothing OrElse CurrTurnus.ID <> Turnusse(0).ID OrElse currDate_ < prv_Begin OrElse currDate_ > prv_End OrElse Not HasDR Then
                    ' Taking the contract from that Turnus lets HasDR and the period length below
                    ' follow the contract that applies on currDate_.
                    KVitem.KVID = Turnusse(0).KVItemID
                    loadTeilNachtdienste = True
                End If
            Else
                ' KVID 0 makes CheckForWarnings report a missing contract, and clearing CurrTurnus
                ' forces a full reload on the next call that finds a Turnus.
                KVitem.KVID = 0
                prv_CurrTurnus = Nothing
            End If

            If loadTeilNachtdienste Then

                ' Kept aside because prv_Turnusse is replaced by the period query below; it
                ' becomes CurrTurnus when the load finishes.
                Dim turnusOnDate As Chronos.Turnus.TurnusItem = Turnusse(0)
                prv_DrWeeks.Clear()
                prv_TimeSum = 0D
                prv_BDSum = 0D
                prv_NDCount = 0

                'im Fall, dass DR-Unit-Monat oder -Woche (war defaultmäßig hier vorbelegt)
                prv_Begin = DRStart
                ' Begin moves forward from DRStart in whole periods until the period holds
                ' currDate_. Example with 2 weeks (14 days) and currDate_ 20 days after DRStart:
                ' DRStart+13 < currDate_, so Begin becomes DRStart+14; DRStart+27 is not earlier,
                ' so End is DRStart+27. If currDate_ is before DRStart, the loop does not run.
                If HasDR Then
                    Select Case KVitem.DrUnit
                        Case Chronos.DrUnit.Week
                            Dim drInDays As Integer = KVitem.DrInWeeks * 7

                            While prv_Begin.AddDays(drInDays - 1) < currDate_
                                prv_Begin = prv_Begin.AddDays(drInDays)
                            End While
                            prv_End = prv_Begin.AddDays(drInDays - 1)
                        Case Chronos.DrUnit.Month
                            Dim months As Integer = KVitem.DrInMonths
                            ' Example with 3 months and currDate_ 4 months after DRStart: Begin
                            ' moves on 3 months, a further 3 would pass currDate_, and End is
                            ' Begin plus 3 months minus one day. AddMonths clamps to month end, so
                            ' a start on the 31st that lands in a 30-day month stays on the 30th
                            ' afterwards.
                            While prv_Begin.AddMonths(months) <= currDate_
                                prv_Begin = prv_Begin.AddMonths(months)
                            End While
                            prv_End = prv_Begin.AddMonths(months).AddDays(-1)
                    End Select
                Else
                    ' Without averaging, the period is the single day currDate_.
                    prv_Begin = currDate_
                    prv_End = currDate_
                End If

                ' All sources are reloaded for the whole period; deviations and replacement
                ' deviations are limited to the ChefBestaetigt state.
                prv_Turnusse = Chronos.Query.Turnus.mdlQuery_Turnus.GetTurnusseBetweenDates(UserID, Chronos.Query.Turnus.mdlQuery_Turnus.IdType.UserId, prv_Begin, prv_End)
                prv_Deviations = Chronos.Query.Turnus.mdlQuery_Turnus.GetDeviationsBetweenDates(UserID, CompanyID, prv_Begin, prv_End, Chronos.Deviations.DeviationState.ChefBestaetigt)

                prv_Absences = Chronos.Absences.Absences.GetByUserId(UserID, prv_Begin, prv_End)
                ' Absences still in Erstellt or rejected by the boss are dropped, so only the
                ' remaining states can affect a day.
                prv_Absences.RemoveAll(Function(a As Chronos.Absences.Absence) a.Status = Chronos.Absences.AbsenceState.Erstellt OrElse a.Status = Chronos.Absences.AbsenceState.ChefAbgelehnt)

                prv_RepDeviations = Chronos.Query.Deviation_Rep.mdlQuery_Deviation_Rep.GetDeviationRepBetweenDates(UserID, CompanyID, prv_Begin, prv_End, Chronos.Deviations.DeviationState.ChefBestaetigt)

                ' Night duties count only for Pharmazeut contracts. The query returns all duties
                ' of the company, so column 1 filters to this user and column 2 gives the date.
                ' Duplicate dates are skipped, so each date adds to NDCount once.
                If KVitem.KVType = Chronos.KVType.Pharmazeut Then
                    If prv_Nachtdienste IsNot Nothing Then
                        prv_Nachtdienste.Clear()
                    Else
                        prv_Nachtdienste = New List(Of Date)
                    End If

                    Using dt As DataTable = Chronos.Query.Nachtdienst.mdlQuery_Nachtdienst.GetNachtdienst_Dienste(CompanyID, Me.Begin, Me.[End])
                        For Each dr As DataRow In dt.Rows
                            Dim nachtdienstUserID As Integer = DirectCast(dr(1), Integer)
                            If nachtdienstUserID = UserID Then
                                Dim ts As Date = dr(2)
                                If Not prv_Nachtdienste.Contains(ts) Then
                                    prv_Nachtdienste.Add(ts)
                                    AddND(ts)
                                End If
                            End If
                        Next
                    End Using
                End If

                ' Starts one day before Begin so that the increment at the top of the loop visits
                ' Begin through End inclusive.
                Dim d As Date = Me.Begin.AddDays(-1)
                While d.AddDays(1) <= Me.[End]
                    d = d.AddDays(1)


                    Dim currDayType As DayType = DayType.None


                    '1. Schritt: Abweichung: Bevorzugte Verwendung (insbesondere in PRIVAT)
                    Dim devs As List(Of Chronos.Deviations.DeviationLine) = Chronos.Deviations.Deviations.GetDeviation(Me.Deviations, d)
                    ' Confirmed deviation lines take precedence. Only lines with AbsenceID up to 1
                    ' and a Job add hours, using the line's own SZ, but the day is marked Dev even
                    ' if no line adds anything, so the Turnus is not used for it.
                    If devs.Count > 0 Then
                        For Each dev As Chronos.Deviations.DeviationLine In devs
                            If dev.AbsenceID <= 1 AndAlso dev.Job IsNot Nothing Then
                                Add(d, dev.Begin, dev.End, dev.SZ, dev.Job.Bereitschaft)
                            ElseIf dev.AbsenceID > 1 Then
                                'Absenzen extra behandeln
                            End If
                        Next
                        currDayType = DayType.Dev
                    Else

                        '2. Absenzen verarbeiten und retourniere true (hier keine Lohnzeiten (e.g. Überstunden, Zeitausgleichstage, Nachschichtverschiebungen))
                        Dim abs As Chronos.Absences.Absence = Chronos.Absences.Absences.GetAbsence(Me.Absences, d)
                        If abs IsNot Nothing Then
                            ' An absence that is not IsIstZeit marks the day and adds nothing. An
                            ' IsIstZeit absence leaves the type at None, so the day skips the
                            ' replacement step and falls through to the regular Turnus.
                            If Not abs.IsIstZeit Then currDayType = DayType.Abs
                        Else
                            '3. Abweichung Ta-Bereinigen
                            Dim kvRep As Chronos.Deviations.RepDeviation = Chronos.Deviations.Deviations.GetDeviationRep(Me.DeviationsRep, d, UserID)
                            If kvRep IsNot Nothing Then
                                For Each line As Chronos.Deviations.RepDeviationLine In kvRep.Lines
                                    If line.AbsenceID <= 1 AndAlso line.Job IsNot Nothing Then
                                        ' Hours for replacement lines come from the contract's
                                        ' CheckForLZ on the absolute start and end on day d, with
                                        ' the job's Bereitschaft and Turnus1 flags.
                                        Dim kvRes As KVResult = KVitem.CheckForLZ(d + line.Begin, d + line.End, line.Job.Bereitschaft, line.Job.Turnus1)
                                        Add(d, line.Begin, line.End, kvRes.SZ, line.Job.Bereitschaft)
                                    ElseIf line.AbsenceID > 1 Then
                                        'Absenzen extra behandeln
                                    End If
                                Next
                                currDayType = DayType.RepDev
                            End If
                        End If

                        '4. Regulärer Turnuseintrag
                        Dim tNull As Chronos.Turnus.TurnusItem = Nothing
                        ' Reached only when no absence or replacement deviation claimed the day;
                        ' Dev days never get here because this sits in the Else branch.
                        If currDayType = DayType.None Then

                            tNull = Chronos.Turnus.Turnus.GetTurnus(Me.Turnusse, d)
                            If tNull IsNot Nothing Then
                                ' Switches the contract to the one of this day's Turnus, so a
                                ' period spanning several Turnusse uses each contract for its own
                                ' days, and KVID is left at the last one processed.
                                Me.KVitem.KVID = tNull.KVItemID
                                Dim tN As List(Of Chronos.Turnus.TurnusLine) = Chronos.Turnus.Turnus.GetTurnusLines(tNull, d)

                                '5. Noch nicht berücksichtigte Turnuseinträge verrechnen evtl. hinzu
                                If Not d.IsFeiertag Then
                                    For Each t As Chronos.Turnus.TurnusLine In tN

                                        Dim tStart As Date = d.Date + t.Begin
                                        Dim tEnd As Date = d.Date + t.[End]

                                        'Weihnachts- und Silvesterregelung
                                        Call Me.KVitem.CheckForChristmasOrNewYear(tStart, tEnd)

                                        ' CheckForLZ gets day d's date combined with the times of
                                        ' tStart and tEnd, so only their time of day carries into
                                        ' the calculation; these hours are never treated as
                                        ' Bereitschaft.
                                        Dim kvRes As KVResult = KVitem.CheckForLZ(d.Date + tStart.TimeOfDay, d.Date + tEnd.TimeOfDay, False, False)
                                        Add(d, t.Begin, t.End, kvRes.SZ, False)

                                    Next

                                End If

                            End If

                        End If

                    End If
                End While

                ' Weeks and items are appended in processing order (night duties first, then
                ' days), so both levels are sorted before use.
                Sort()

                ' Stored last so the next call compares against the Turnus of this completed load.
                prv_CurrTurnus = turnusOnDate
            ElseIf Not HasDR Then
                prv_Begin = currDate_
                prv_End = currDate_
                prv_BDSum = 0D
                prv_TimeSum = 0D
                prv_NDCount = 0
                prv_DrWeeks.Clear()
            End If
        Catch ex As Exception
            ShowMessage.ShowMessage.Exception(ex, "Durchrechnung.LoadOnDate: Fehler für MitarbeiterID " & UserID.ToString)
        End Try
        ' Timing and log prefix handling run even after a caught exception.
        DirectCast(sw, Stopwatch).Stop()
        Zensavan.WriteLine($"Calculate 'Durchrechnung' took {sw.ElapsedSeconds(3)} sec.", Zensavan.LineTypes.Start)
        Zensavan.ClearPrefix()
    End Sub

    Private Sub Sort()
        DrWeeks.Sort()
        For Each dw As DRWeek In DrWeeks
            dw.DRDays.Sort()
        Next
    End Sub

    Private Sub Add(date_ As Date, begin_ As TimeSpan, end_ As TimeSpan, hours As Double, isBereitschaft As Boolean)
        Add(New DRItem(date_, begin_, end_, hours, isBereitschaft))
    End Sub

    ''' <summary>
    ''' The item goes into every DRWeek whose ContainsDate matches; if none matches, a new week is
    ''' built from the item's date. The hours go to BDSum or TimeSum by the Bereitschaft flag.
    ''' </summary>
    Private Sub Add(dri As DRItem)
        Dim added As Boolean = False
        For Each w As DRWeek In DrWeeks
            If w.ContainsDate(dri.Date) Then
                w.Add(dri)
                added = True
            End If
        Next
        If added = False Then
            Dim w As New DRWeek(dri.Date)
            w.Add(dri)
            DrWeeks.Add(w)
        End If
        If dri.IsBereitschaft Then
            prv_BDSum += dri.Hours
        Else
            prv_TimeSum += dri.Hours
        End If
    End Sub

    ''' <summary>
    ''' Same week lookup as Add, for a night duty; each call raises NDCount by one, whatever its
    ''' hours.
    ''' </summary>
    Private Sub AddND(day As Date)
        Dim added As Boolean = False
        For Each w As DRWeek In DrWeeks
            If w.ContainsDate(day) Then
                w.AddND(day)
                added = True
            End If
        Next
        If added = False Then
            Dim w As New DRWeek(day)
            w.AddND(day)
            DrWeeks.Add(w)
        End If
        prv_NDCount += 1
    End Sub

    ''' <summary>
    ''' reiner Durchschnitt (ohne Bereitschaft)
    ''' </summary>
    Public Function AverageWeeklyHours() As Decimal
        Dim value As Decimal = Me.TimeSum
        If DrDuration > 0D Then
            Return Math.Round(value / (DrDuration / 7), 2)
        Else
            Return value
        End If
    End Function

    ''' <summary>
    ''' Durchschnitt inklusive sämtlicher anrechenbaren Zeiten
    ''' </summary>
    Public Function AverageWeeklyHoursInclBD() As Decimal
        Dim value As Decimal = Me.TimeSum + Me.BDSum
        value += (Me.NDCount * 14)
        If DrDuration > 0D Then
            Return Math.Round(value / (DrDuration / 7), 2)
        Else
            Return value
        End If
    End Function

    ''' <summary>
    ''' KVID 0 yields a single information message. Otherwise the contract checks this object; KVID
    ''' reflects the last Turnus contract applied during loading.
    ''' </summary>
    Public Function CheckForWarnings() As List(Of DRMessage)
        Return If(KVitem.KVID = 0, New List(Of DRMessage) From {New DRMessage("Im für diesen Zeitbereich gültigen Turnus ist kein Kollektivvertrag hinterlegt.", DRMessageType.Information)}, KVitem.CheckDR(Me))
    End Function

    ''' <summary>
    ''' One row per week in DrWeeks order, which is sorted after a load, then a period total row
    ''' without a week number. A final averages row puts the plain average in the TimeSum column and
    ''' the inclusive one in TimeSumInclBD.
    ''' </summary>
    Public Function ToDataTable() As DataTable
        Dim ret As New DataTable
        'Grid um weitere Spalten erweitert und die Zeit inklusive Bereitschaftsdienst ausgegeben
        '1.Ausgabe um Wochennummer in der Datatable ergänzt
        ret.Columns.Add("WeekNr", GetType(Integer))
        ret.Columns.Add("Begin", GetType(Date))
        ret.Columns.Add("End", GetType(Date))
        ret.Columns.Add("TimeSum", GetType(Decimal))
        ret.Columns.Add("BDSum", GetType(Decimal))
        ret.Columns.Add("NDCount", GetType(Integer))
        ret.Columns.Add("TimeSumInclBD", GetType(Decimal))
        For Each dr As DRWeek In DrWeeks
            ret.Rows.Add(dr.WeekNumber, dr.Begin, dr.End, dr.TimeSum, dr.BDSum, dr.NDCount, dr.TotalSum)
        Next
        '2.Ausgabe um TotalSum ergänzt
        ret.Rows.Add(DBNull.Value, Me.Begin, Me.End, Me.TimeSum, Me.BDSum, Me.NDCount, Me.TotalSum)
        ret.Rows.Add(DBNull.Value, DBNull.Value, DBNull.Value, Me.AverageWeeklyHours(), DBNull.Value, DBNull.Value, Me.AverageWeeklyHoursInclBD())
        Return ret
    End Function

    ''' <summary>
    ''' Linear search returning the first week with that number, or Nothing when none matches.
    ''' </summary>
    Public Function GetWeekByWeekNr(weekNr As Integer) As DRWeek
        For Each w As DRWeek In DrWeeks
            If w.WeekNumber = weekNr Then
                Return w
            End If
        Next
        Return Nothing
    End Function

End Class
