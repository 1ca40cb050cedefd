' Books planned Turnus items as IST time records and projects a time-account balance forward.
' SetIstOnDay_ByTurnus loads the day's planned items through GetTurnusOnDay and ToTimeItemList,
' trims them on 24 and 31 December, and lets a KVItem compute SZ and the LZ values for each item
' before writing it. Forecast walks day by day from the server's current date to a cut-off date.
' On each day it compares the planned time with deviations, absences and repeating deviations, and
' adds up the differences in a ForeCastResult. GetMaxEndDate supplies the cut-off when none is
' passed, and the nested classes and enums carry the result and its dated detail rows.
Imports System.ComponentModel
Imports Base
Imports Base.Extensions

Namespace TimeWalker
    Friend Module TimeWalker
        ''' <summary>
        ''' Maps each row by column position, so the query behind GetSollZeiten_OnDate must return
        ''' this column order: KV item, ID, Turnus ID, week, day, target hours, daily target sum,
        ''' begin, end, activity, Bereitschaft flag and Turnus1 flag. Begin and end arrive as
        ''' TimeSpan and are anchored on 1 January 1900, so only their time of day counts until
        ''' callers rebase them. Both flags are true only for the integer 1.
        ''' </summary>
        Private Function ToTimeItemList(ByVal dt As DataTable) As List(Of TimeItem)

            Dim Turnusse As New List(Of TimeItem)

            ' Turnusliste erzeugen
            For Each row As DataRow In dt.Rows
                Turnusse.Add(New TimeItem() With {
                             .KVitem = CInt(row(0)),
                             .ID = CInt(row(1)),
                             .TurnusID = CInt(row(2)),
                             .Turnuswoche = CInt(row(3)),
                             .Tag = CInt(row(4)),
                             .Sollarbeitszeit = CDec(row(5)),
                             .Sollarbeitszeit_SumTag = CDec(row(6)),
                             .Beginn = New Date(1900, 1, 1) + CType(row(7), TimeSpan),
                             .Ende = New Date(1900, 1, 1) + CType(row(8), TimeSpan),
                             .TaetigkeitID = CInt(row(9)),
                             .IsBereitschaft = CInt(row(10)) = 1,
                             .IsTurnus1 = CInt(row(11)) = 1
                         })
            Next

            Return Turnusse
        End Function

        ''' <summary>
        ''' Returns the planned items for one user and date, or an empty list when the query yields
        ''' no rows.
        ''' </summary>
        Public Function GetTurnusOnDay(ByVal UID As Integer, ByVal CurrentDate As Date) As List(Of TimeItem)

            Dim dt As DataTable = Query.Turnus.mdlQuery_Turnus.GetSollZeiten_OnDate(UID, CurrentDate)
            Return ToTimeItemList(dt)
        End Function

        ''' <summary>
        ''' On a holiday nothing is written and the method returns True. Otherwise it returns True
        ''' after every item has been written, and a failed write throws instead of returning False,
        ''' so callers must handle the exception.
        ''' </summary>
        Public Function SetIstOnDay_ByTurnus(ByVal CompanyID As Integer, ByVal UID As Integer, ByVal CurrentDate As Date, ByVal g As Enums.GrundID, ByVal Sts As Status.ISTZeitStatus) As Boolean
            Dim Ret As Boolean = True

            If Not CurrentDate.IsFeiertag Then
                Dim TurnusOnDay As List(Of TimeItem) = GetTurnusOnDay(UID, CurrentDate)
                ' One KVItem is reused for all items, and its KVID is switched to the item's KV
                ' entry before each CheckForLZ call.
                Dim KVI As New KVItem(CompanyID)


                ' Arbeitszeit vom 24 & 31.12 reduzieren
                If TurnusOnDay.Count > 0 Then
                    ' On 24 December every item is cut back to NAZ_2412_Ende. Example with an end
                    ' of 12:00: 13:00–17:00 starts at or after it and is removed, 08:00–16:00
                    ' becomes 08:00–12:00, and 07:00–11:00 stays unchanged.
                    If CurrentDate.Month = 12 AndAlso CurrentDate.Day = 24 Then
                        KVI.KVID = TurnusOnDay(0).KVitem    'Zwar das falsche, aber egal hier 

                        ' Walks backwards so that removing an item does not shift the indices
                        ' still to be visited.
                        For i As Integer = TurnusOnDay.Count - 1 To 0 Step -1
                            If KVI.NAZ_2412_Ende.TimeOfDay <= TurnusOnDay(i).Beginn.TimeOfDay Then
                                TurnusOnDay.Remove(TurnusOnDay(i))
                            ElseIf KVI.NAZ_2412_Ende.TimeOfDay < TurnusOnDay(i).Ende.TimeOfDay Then
                                ' Keeps the item's 1900 anchor date and replaces only the time of
                                ' day, so later rebasing via TimeOfDay still works.
                                TurnusOnDay(i).Ende = TurnusOnDay(i).Ende.Date + KVI.NAZ_2412_Ende.TimeOfDay
                            End If
                        Next
                    End If

                    ' Same trimming for 31 December, using NAZ_3112_Ende.
                    If CurrentDate.Month = 12 AndAlso CurrentDate.Day = 31 Then
                        KVI.KVID = TurnusOnDay(0).KVitem    'Zwar das falsche, aber egal hier 

                        For i As Integer = TurnusOnDay.Count - 1 To 0 Step -1
                            If KVI.NAZ_3112_Ende.TimeOfDay <= TurnusOnDay(i).Beginn.TimeOfDay Then
                                TurnusOnDay.Remove(TurnusOnDay(i))
                            ElseIf KVI.NAZ_3112_Ende.TimeOfDay < TurnusOnDay(i).Ende.TimeOfDay Then
                                TurnusOnDay(i).Ende = TurnusOnDay(i).Ende.Date + KVI.NAZ_3112_Ende.TimeOfDay
                            End If
                        Next
                    End If
                End If

                ' IstZeit setzen
                For Each ZeitItem In TurnusOnDay
                    KVI.KVID = ZeitItem.KVitem
                    ' Moves begin and end from the 1900 anchor date onto CurrentDate, so the
                    ' stored record carries the real day.
                    ZeitItem.Beginn = CurrentDate.Date + ZeitItem.Beginn.TimeOfDay
                    ZeitItem.Ende = CurrentDate.Date + ZeitItem.Ende.TimeOfDay

                    ' The KVResult holds the SZ and LZ50/LZ75/LZ100 values that are written below,
                    ' calculated with the item's Bereitschaft and Turnus1 flags.
                    Dim KVRes As KVResult = KVI.CheckForLZ(CurrentDate.Date + ZeitItem.Beginn.TimeOfDay, CurrentDate.Date + ZeitItem.Ende.TimeOfDay, ZeitItem.IsBereitschaft, ZeitItem.IsTurnus1)

                    ' Bei Abwesenheit und ohne Lagezuschlag, dann LZs löschen
                    If g > 1 AndAlso Not Settings.Settings.Companys(CompanyID).AbsenceHasLZ Then
                        KVRes.LZ50 = 0
                        KVRes.LZ75 = 0
                        KVRes.LZ100 = 0
                    End If

                    ' Writes one IST record per item, with the leading 0 and the two 1900 dates
                    ' passed as fixed values. A return value below 1 counts as failure.
                    Dim ret2 As Integer = Query.Terminal.mdlQuery_Terminal.SetISTZeit_Manually(0,
                                               UID, KVRes.LZ50, KVRes.LZ75, KVRes.LZ100,
                                               KVRes.SZ, ZeitItem.Beginn, ZeitItem.Ende,
                                               ZeitItem.TaetigkeitID, g,
                                               Sts, #1/1/1900#, #1/1/1900#)
                    If ret2 < 1 Then
                        Ret = False
                        ' The message carries both interval ends, the user ID, the activity ID and
                        ' the reason, so the failing item can be identified. Items earlier in the
                        ' loop have already been written.
                        Throw New Exception(String.Format("Der Turnus zwischen {0} und {1} Uhr, für den Mitarbeiter mit der Nummer {2}, konnte nicht bestätigt werden. (TID: {3}, GID: {4})", ZeitItem.Beginn.ToShortDateString & " " & ZeitItem.Beginn.ToShortTimeString, ZeitItem.Ende.ToShortDateString & " " & ZeitItem.Ende.ToShortTimeString, UID.ToString, ZeitItem.TaetigkeitID.ToString, g.ToString))
                    End If
                Next
            End If
            Return Ret
        End Function

        ''' <summary>
        ''' Die Prognose berechnet das SOLL bis zu einem angebenn Stichtag, das IST bis gestern, das Konto sowie
        ''' die Abweichungen und Abwesenheiten bis zum bekannten Austrittsdatum. Wenn durch Änderungen am Turnus,
        ''' Abweichungen, Abwesenheiten oder Kontobuchungen das Ende der Prognose nach vorne verschoben wird, so
        ''' wird der Zeitpunkt verwendet, um keine unvollständige Prognose zu erhalten. Wird das Austrittsdatum
        ''' mit vor den Stichtag verlegt, wird als neuer Stichtag das Austrittsdatum verwendet.
        ''' </summary>
        ''' <param name="UserID">Die Benutzer-ID</param>
        ''' <param name="CompanyId">Die Mandanten-ID</param>
        ''' <param name="CalcDate">Bis zu diesem Tag einschließlich wird die Prognose errechnet.</param>
        Public Function Forecast(ByVal UserID As Integer, ByVal CompanyId As Integer, Optional ByVal CalcDate As Date = #1/1/1900#) As ForeCastResult
            ' Timing and indented debug output wrap the whole run, and every exit path must undo
            ' the tab prefix; both the early return and the Finally block do so.
            Dim sw As New Zensavan.StopWatch : sw.Start()
            Zensavan.WriteLine("*** Forecast for UserID: " & UserID.ToString & " started.", Zensavan.LineTypes.Debug_TimeWalker)
            Zensavan.AddTabPrefix()

            Dim Ret As New ForeCastResult

            ' Wir mel von ist bis live, Soll bis vermuteten Austritt
            Dim lastDate As Date = Query.ServerVariables.mdlQuery_ServerVariables.CurrDate
            ' #1/1/1900# marks "not passed" for CalcDate, and the same value means "no exit date"
            ' in the member's column 20.
            Dim AutoCalcDate As Boolean = CalcDate = #1/1/1900#
            ' The 50-year horizon is only used to load data and is narrowed once the data is
            ' loaded.
            If AutoCalcDate Then CalcDate = lastDate.AddYears(50)

            '    Kein Calcdate übergeben, dann CalcDate automatisch festlegen, indem max. 50 Jahre Planung wird verwendet
            '        und wenn alle Datumsangaben vorliegen, den höchsten Wert herausfinden
            '   Kein Austrittsdatum, dann Austritt = Calcdate


            Dim Austrittsdatum As Date = CalcDate
            Dim dt As DataTable = Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetMember(UserID)
            ' Column 20 of the member row holds the exit date. Without a row, Austrittsdatum keeps
            ' the CalcDate value.
            If dt.HasRows Then Austrittsdatum = CDate(dt.Rows(0)(20))

            If Austrittsdatum <> #1/1/1900# Then
                Ret.IsAustritt = True
                Ret.Austritt = Austrittsdatum

                ' An exit before the cut-off becomes the new cut-off; for example, CalcDate 31.12
                ' and exit 30.06 give 30.06.
                If Austrittsdatum < CalcDate Then CalcDate = Austrittsdatum
            End If

            ' Only chief-confirmed records between lastDate and CalcDate are loaded. These lists
            ' drive both the day loop and GetMaxEndDate.
            Dim Deviations As List(Of Deviations.DeviationLine) = Query.Turnus.mdlQuery_Turnus.GetDeviationsBetweenDates(UserID, CompanyId, lastDate, CalcDate, Chronos.Deviations.DeviationState.ChefBestaetigt)
            Dim Absences As List(Of Absences.Absence) = Chronos.Absences.Absences.GetByUserId(UserID, lastDate, CalcDate, Chronos.Absences.AbsenceState.ChefBestaetigt)
            Dim DeviationsRep As List(Of Deviations.RepDeviation) = Query.Deviation_Rep.mdlQuery_Deviation_Rep.GetDeviationRepBetweenDates(UserID, CompanyId, lastDate, CalcDate, Chronos.Deviations.DeviationState.ChefBestaetigt)

            ' AbwKonto supplies the account value for KontoSum and the last date that the
            ' automatic cut-off considers.
            Dim AbwKonto As Query.Abwesenheit.mdlQuery_Abwesenheit.GetAbwKontoBetweenDatesArgs = Query.Abwesenheit.mdlQuery_Abwesenheit.GetAbwKontoBetweenDates(UserID, Enums.GrundID.Zeitausgleich, lastDate, CalcDate)

            If AutoCalcDate Then
                ' Without an explicit date, the cut-off is the latest end among the loaded records
                ' and the account's last date, again capped by the exit date. Example: a deviation
                ' ending 20.04, an absence ending 05.05, an account date of 01.04 and an exit on
                ' 30.04 give 30.04.
                CalcDate = GetMaxEndDate(Deviations, DeviationsRep, Absences, AbwKonto.LastDate)
                If Austrittsdatum <> #1/1/1900# AndAlso Austrittsdatum < CalcDate Then CalcDate = Austrittsdatum
            End If

            ' Sicherstellen, dass es keinen Rückwärtslauf gibt
            If CalcDate < lastDate Then CalcDate = lastDate

            Ret.EndDate = CalcDate
            Ret.KontoSum = AbwKonto.Value

            Dim Turnusse As List(Of Turnus.TurnusItem) = Query.Turnus.mdlQuery_Turnus.GetTurnusseBetweenDates(UserID, Query.Turnus.mdlQuery_Turnus.IdType.UserId, lastDate, CalcDate)

            ' With no Turnus in the range there is nothing to compare against, so only EndDate,
            ' KontoSum and the exit fields are set in the returned result.
            If Turnusse.Count = 0 Then
                Zensavan.WriteLine($"Forecast cancelled with {sw.ElapsedSeconds(3)} sec. (no turnus)", Zensavan.LineTypes.Debug_TimeWalker)
                Zensavan.RemoveTabPrefix()
                Return Ret
            End If

            Dim kvi As New KVItem()

            ' The KVItem is loaded for the company once, and its KVID is switched per day inside
            ' the loop.
            If (Deviations.Count + DeviationsRep.Count + Absences.Count + Turnusse.Count) > 0 Then kvi.Reload(CompanyId)
            Dim AbsenceHasLZ As Boolean = Settings.Settings.Companys(CompanyId).AbsenceHasLZ
            Dim StartDate As Date = lastDate
            ' If IST time already exists for Now.Date, that day counts as done and the walk begins
            ' one day later.
            If Query.Terminal.mdlQuery_Terminal.GetISTZeitenBetweenDates(UserID, Now.Date, Now.Date).HasRows Then StartDate = StartDate.AddDays(1)
            Ret.StartDate = StartDate

            ' These rows only become detail rows and are not added to any sum here; KontoSum comes
            ' from AbwKonto.Value.
            Dim dtKonto As DataTable = Query.Abwesenheit.mdlQuery_Abwesenheit.GetAbwKonto(UserID, 3, CalcDate)
            ' In dtKonto befinden sich Manuelle Abwesenheiten, Zeitausgleich, Urlaub, Sonderurlaub


            If dtKonto.HasRows Then
                For i As Integer = dtKonto.Rows.Count - 1 To 0 Step -1
                    ' Keeps only rows whose column 2 equals 100 and whose date in column 1 lies in
                    ' StartDate..CalcDate. The backward loop lets RemoveAt run without skipping
                    ' rows, and column 5 supplies the value.
                    If CInt(dtKonto.Rows(i)(2)) <> 100 OrElse Not CDate(dtKonto.Rows(i)(1)).Between(StartDate, CalcDate) Then
                        dtKonto.Rows.RemoveAt(i)
                    End If
                Next

                If dtKonto.HasRows Then
                    For Each rw As DataRow In dtKonto.Rows
                        Ret.ForeCastDetailRows.Add(New ForeCastDetails With {.Date = CDate(rw(1)),
                                                                             .Reason = ForeCastDetailsReason.Manuelle_Buchung,
                                                                             .Value = CDec(rw(5))})
                    Next
                End If
            End If
            ' Step1 names the current phase so that the error message in the Catch block shows
            ' where the walk failed.
            Dim Step1 As String = "Start"
            Try

                ' Handles each date from StartDate through CalcDate inclusive. One Reason is
                ' chosen per day by precedence: a one-off deviation wins, then a full-day absence,
                ' then (except on holidays) a repeating deviation. ExcludeLZ from the Turnus only
                ' applies when none of these is set.
                Do Until StartDate > CalcDate
                    Dim Reason As DiffReason = DiffReason.None
                    Dim TurnusExcludeLZ As Boolean = False
                    Dim DeviationRep As Deviations.RepDeviation = Nothing
                    ' DeltaSum gathers the day's hours from the chosen source and is later
                    ' compared with the planned SollSum.
                    Dim DeltaSum As Double = 0

                    ' Abweichungen einmalige, Absenzen und zyklische Abweichungen sind IST-Zeiten, die manuell gebucht wurden
                    ' Einmalige Abweichungen sind Absenzen ausnehmen, da sich diese nach der Mitarbeiter-Berechnung richten
                    Step1 = "DEVIATION ONCE"
                    Dim dev As List(Of Deviations.DeviationLine) = Chronos.Deviations.Deviations.GetDeviation(Deviations, StartDate)

                    If dev.Count > 0 Then
                        For Each dl As Deviations.DeviationLine In dev
                            ' Each line falls into one of three cases. Absence lines not counted
                            ' as IST time add nothing. Lines with AbsenceID 0 or 1 and a job that
                            ' is not Allin add SZ, plus the LZ values when the job has an ID and
                            ' is not Bereitschaft. Remaining absence lines add SZ, plus the LZ
                            ' values only with AbsenceHasLZ. The stored values of the line are
                            ' used as they are.
                            If dl.AbsenceID > 1 AndAlso Not dl.AbsenceIsIstZeit Then
                                ' Deviation - AusgleichsZeiten nicht berücksichtigen
                            ElseIf dl.AbsenceID <= 1 AndAlso dl.Job IsNot Nothing AndAlso Not dl.Job.Allin Then
                                DeltaSum += CDbl(dl.SZ)
                                If dl.Job.Id > 0 AndAlso
                                    Not dl.Job.Bereitschaft Then DeltaSum += CDbl(dl.LZ50 + dl.LZ75 + dl.LZ100)
                            ElseIf dl.AbsenceID > 1 Then
                                DeltaSum += CDbl(dl.SZ)
                                If AbsenceHasLZ Then DeltaSum += CDbl(dl.LZ50 + dl.LZ75 + dl.LZ100)
                            End If
                        Next
                        ' Reason is set even when every line was skipped, so the planned time then
                        ' counts in full as a negative difference.
                        Reason = DiffReason.Dev

                    Else
                        ' Keine einmalige Abweichung gefunden, dann auf Absence prüfen
                        Step1 = "ABSENCE"
                        Dim absence As Absences.Absence = Chronos.Absences.Absences.GetAbsence(Absences, StartDate)
                        If absence IsNot Nothing Then
                            ' Only absences that are not IST time change the day. DeltaSum stays
                            ' 0, so a planned 7.50 h day adds -7.50 to AbsenceSum. An absence
                            ' counted as IST time leaves Reason unset and also skips the
                            ' repeating-deviation check.
                            If Not absence.IsIstZeit Then
                                DeltaSum = 0
                                Reason = DiffReason.Abs
                            End If
                        Else
                            ' Keine Abwesenheit gefunden, dann zyklische Abweichung prüfen
                            If Not StartDate.IsFeiertag Then
                                Step1 = "DEVIATION REP"
                                ' Repeating deviations are not looked up on public holidays.
                                DeviationRep = Chronos.Deviations.Deviations.GetDeviationRep(DeviationsRep, StartDate, UserID)
                                If DeviationRep IsNot Nothing Then Reason = DiffReason.DepRep
                            End If
                        End If
                    End If


                    ' SollZeit aus dem Turnus
                    Step1 = "Calcstep1"
                    ' turn is Nothing when no Turnus covers the date. The null-conditional
                    ' accesses below then yield Nothing, which the If statements treat as false.
                    Dim turn As Turnus.TurnusItem = Turnus.Turnus.GetTurnus(Turnusse, StartDate)
                    If turn?.ExcludeLZ Then
                        TurnusExcludeLZ = True
                        ' A comparison with 0 means DiffReason.None, so a deviation, absence or
                        ' repeating deviation keeps priority over ExcludeLZ.
                        If Reason = 0 Then Reason = DiffReason.Turnus_ExcludeLZ
                    End If

                    Dim IsSunday = StartDate.ToDayOfWeek = WeekDayDE.So
                    ' The correction only runs on Sundays, when a Turnus exists, IsWeeklyDiff is
                    ' true and WeeklyDiff is non-zero. On other days UnplannedThisDay is False,
                    ' and without a Turnus it is Nothing, which the final IsNot Nothing test
                    ' rejects.
                    Dim UnplannedThisDay As Boolean? = If(IsSunday, turn?.IsWeeklyDiff, False)
                    If (UnplannedThisDay Is Nothing OrElse UnplannedThisDay) AndAlso turn?.WeeklyDiff <> 0 AndAlso UnplannedThisDay IsNot Nothing Then ' Es gibt einmalige Diff und UnplannedDiff
                        ' WeeklyDiff is subtracted, so a value of 2.50 lowers TurnusUnplannedSum
                        ' by 2.50 and records a detail row of -2.50. This happens regardless of
                        ' Reason.
                        Ret.TurnusUnplannedSum -= turn.WeeklyDiff
                        Ret.TurnusUnplannedDetail.Add($"{StartDate.ToShortDateString} - Diff: {turn.WeeklyDiff.ToString("F2").PadLeft(6)} (Total: {Ret.TurnusUnplannedSum.ToString("F2").PadLeft(6)})")
                        Ret.ForeCastDetailRows.Add(New ForeCastDetails With {.Date = StartDate,
                                                                             .Reason = ForeCastDetailsReason.Turnus_unplanned,
                                                                             .Value = turn.WeeklyDiff * -1})
                    End If

                    Step1 = "Calcstep2"
                    ' A day with Reason None adds nothing beyond the Sunday correction above.
                    If Reason > 0 Then
                        ' Es gibt einmalige Abweichung, Absenzen oder zyklische Abweichung -> jetzt die SZ und LZ berechnen

                        Dim SollSum As Double = 0

                        Step1 = "Calcstep2"
                        If turn Is Nothing Then
                            ' Without a Turnus, SollSum stays 0 and the whole DeltaSum becomes the
                            ' difference. KVID 0 is then also used for any repeating-deviation
                            ' calculation.
                            kvi.KVID = 0
                        Else
                            kvi.KVID = turn.KVItemID
                            Dim TurnusLines As List(Of Turnus.TurnusLine) = Turnus.Turnus.GetTurnusLines(turn, StartDate)

                            ' Sollzeit aus dem Turnus
                            If Not StartDate.IsFeiertag Then
                                For Each TL As Turnus.TurnusLine In TurnusLines
                                    Dim StartIstZeit As Date = StartDate.Date + TL.Begin
                                    Dim EndIstZeit As Date = StartDate.Date + TL.End

                                    kvi.CheckForChristmasOrNewYear(StartIstZeit, EndIstZeit)

                                    ' Each planned line is calculated without the Bereitschaft and
                                    ' Turnus1 flags. Its LZ values count towards SollSum unless
                                    ' the Turnus has ExcludeLZ.
                                    Dim KR As KVResult = kvi.CheckForLZ(StartIstZeit, EndIstZeit, False, False)
                                    SollSum += KR.SZ
                                    If Not turn.ExcludeLZ Then SollSum += KR.LZ50 + KR.LZ75 + KR.LZ100
                                    ' Added up over every line, so the day's difference is the
                                    ' surcharge of all its lines. For example, one line with
                                    ' SZ 8.00 and surcharges 1.50 gives SollSum 8.00 (ExcludeLZ
                                    ' drops the surcharges) and DeltaSum 9.50, so +1.50 goes to
                                    ' TurnusSum.
                                    If Reason = DiffReason.Turnus_ExcludeLZ Then DeltaSum += KR.SZ + KR.LZ50 + KR.LZ75 + KR.LZ100
                                Next
                            End If
                        End If

                        Step1 = "Calcstep3"
                        ' Repeating deviation lines are calculated here with the KV of the day's
                        ' Turnus and the line's job flags, from the day plus the line's begin and
                        ' end. The same three cases as for one-off deviations decide what is
                        ' added.
                        If Reason = DiffReason.DepRep Then
                            ' Abweichungen von zyklischen Abweichungen
                            For Each dl As Deviations.RepDeviationLine In DeviationRep.Lines
                                If dl.AbsenceID > 1 AndAlso Not dl.AbsenceIsIstZeit Then
                                ElseIf dl.AbsenceID <= 1 AndAlso dl.Job IsNot Nothing AndAlso Not dl.Job.Allin Then
                                    Dim kr As KVResult = kvi.CheckForLZ(StartDate + dl.Begin, StartDate + dl.End, dl.Job.Bereitschaft, dl.Job.Turnus1)
                                    DeltaSum += kr.SZ
                                    If dl.Job.Id > 0 AndAlso Not dl.Job.Bereitschaft Then DeltaSum += kr.LZ50 + kr.LZ75 + kr.LZ100
                                ElseIf dl.AbsenceID > 1 Then
                                    Dim kr As KVResult = kvi.CheckForLZ(StartDate + dl.Begin, StartDate + dl.End, dl.Job.Bereitschaft, dl.Job.Turnus1)
                                    DeltaSum += kr.SZ
                                    If dl.AbsenceID > 1 AndAlso AbsenceHasLZ Then DeltaSum += kr.LZ50 + kr.LZ75 + kr.LZ100
                                End If
                            Next
                        End If

                        Step1 = "Calcstep4"
                        ' Equal values book nothing, so a day without a difference leaves no
                        ' detail row.
                        If DeltaSum <> SollSum Then
                            ' The difference DeltaSum minus SollSum goes into the bucket of the
                            ' chosen Reason, along with a text line showing the running total and
                            ' a dated detail row. Example: a deviation day with DeltaSum 6.00
                            ' against SollSum 8.00 adds -2.00 to DeviationSum.
                            Dim tempDecimalValue As Decimal = DeltaSum - SollSum
                            Select Case Reason
                                Case DiffReason.Dev
                                    Ret.DeviationSum += tempDecimalValue : Ret.DeviationDetail.Add($"{StartDate.ToShortDateString} - Diff: {tempDecimalValue.ToString("F2").PadLeft(6)} (Total: {Ret.DeviationSum.ToString("F2").PadLeft(6)})")
                                    Ret.ForeCastDetailRows.Add(New ForeCastDetails With {.Date = StartDate,
                                                                             .Reason = ForeCastDetailsReason.Dev,
                                                                             .Value = tempDecimalValue})
                                Case DiffReason.Abs : Ret.AbsenceSum += tempDecimalValue : Ret.AbsenceDetail.Add($"{StartDate.ToShortDateString} - Diff: {tempDecimalValue.ToString("F2").PadLeft(6)} (Total: {Ret.AbsenceSum.ToString("F2").PadLeft(6)})")
                                    Ret.ForeCastDetailRows.Add(New ForeCastDetails With {.Date = StartDate,
                                                                             .Reason = ForeCastDetailsReason.Abs,
                                                                             .Value = tempDecimalValue})
                                Case DiffReason.DepRep : Ret.DeviationRepSum += tempDecimalValue : Ret.DeviationRepDetail.Add($"{StartDate.ToShortDateString} - Diff: {tempDecimalValue.ToString("F2").PadLeft(6)} (Total: {Ret.DeviationRepSum.ToString("F2").PadLeft(6)})")
                                    Ret.ForeCastDetailRows.Add(New ForeCastDetails With {.Date = StartDate,
                                                                             .Reason = ForeCastDetailsReason.DepRep,
                                                                             .Value = tempDecimalValue})
                                Case DiffReason.Turnus_ExcludeLZ : Ret.TurnusSum += tempDecimalValue : Ret.TurnusDetail.Add($"{StartDate.ToShortDateString} - Diff: {tempDecimalValue.ToString("F2").PadLeft(6)} (Total: {Ret.TurnusSum.ToString("F2").PadLeft(6)})")
                                    Ret.ForeCastDetailRows.Add(New ForeCastDetails With {.Date = StartDate,
                                                                             .Reason = ForeCastDetailsReason.Turnus_ExcludeLZ,
                                                                             .Value = tempDecimalValue})
                            End Select
                        End If
                    End If

                    StartDate = StartDate.AddDays(1)
                Loop

                ' Manual account rows were added before the walk, so the list is sorted by date.
                ' List.Sort is not stable, so rows that share a date have no fixed order.
                Ret.ForeCastDetailRows.Sort(Function(x, y) x.Date.CompareTo(y.Date))

            Catch ex As Exception
                ' A failure ends the walk, and the sums gathered up to the failing day are still
                ' returned after the message is shown.
                Zensavan.WriteLine($"Error at Forecast(DebugStep:{Step1}, TempDate:{StartDate:dd.MM.yyyy}, CalcDate:{CalcDate:dd.MM.yyyy}): " & ex.Message, Zensavan.LineTypes.Debug_TimeWalker)
                ShowMessage.Exception(ex, $"Fehler beime Forecast berechnen. (DebugStep:{Step1}, TempDate:{StartDate:dd.MM.yyyy}, CalcDate:{CalcDate:dd.MM.yyyy})")

            Finally
                Zensavan.WriteLine($"Forecast took {sw.ElapsedSeconds(3)} sec.", Zensavan.LineTypes.Debug_TimeWalker)
                ' ClearPrefix resets the debug indentation whether the walk finished or failed.
                sw.Stop() : Zensavan.ClearPrefix()
            End Try

            Return Ret
        End Function

        ''' <summary>
        ''' Starts from 1900-01-01 and keeps the latest end among one-off deviations (day plus end
        ''' time), repeating deviations, absences and the account's last date. With empty lists the
        ''' result is the later of 1900-01-01 and LastDateAbwKonto.
        ''' </summary>
        Private Function GetMaxEndDate(ByVal Deviations As List(Of Deviations.DeviationLine), ByVal DeviationsRep As List(Of Deviations.RepDeviation), ByVal Absences As List(Of Absences.Absence), ByVal LastDateAbwKonto As Date) As Date
            Dim Ret As Date = New Date(1900, 1, 1)

            ' Find Max Date
            For Each dev As Deviations.DeviationLine In Deviations
                Ret = Ret.Max(dev.Day + dev.End)
            Next
            For Each devRep As Deviations.RepDeviation In DeviationsRep
                Ret = Ret.Max(devRep.End)
            Next
            For Each a As Absences.Absence In Absences
                Ret = Ret.Max(a.End)
            Next
            Ret = Ret.Max(LastDateAbwKonto)

            Return Ret
        End Function

        ''' <summary>
        ''' Liefert die Werte einer Prognose zurück
        ''' </summary>
        Public Class ForeCastResult
            Public Property StartDate As Date               'ab 
            Public Property EndDate As Date                 'bis 
            Public Property IsAustritt As Boolean           'gibt es einen Austritt
            Public Property Austritt As Date                'zu diesem Zeitpunkt

            ''' <summary>
            ''' KontoSum comes from the account query, while the sums below are built day by day in
            ''' Forecast, one bucket per reason.
            ''' </summary>
            Public Property KontoSum As Decimal             'Zeitkonto
            Public Property AbsenceSum As Decimal           'davon Abwesenheiten
            Public Property DeviationSum As Decimal         'davon Abweichungen
            Public Property DeviationRepSum As Decimal      'davon wiederholende Abw.
            Public Property TurnusSum As Decimal            'davon Exkludierte Lagezuschläge (aus dem Turnus)

            Public Property AbsenceDetail As New List(Of String)    'Zu den Abwesenheiten
            Public Property DeviationDetail As New List(Of String)  'Zu den Abweichungen
            Public Property DeviationRepDetail As New List(Of String)   'Zu den zyklische Abweichungen
            Public Property TurnusDetail As New List(Of String) 'Zu den Exkludierte Lagezuschläge (aus dem Turnus)

            ''' <summary>
            ''' Holds the negated WeeklyDiff values from the Sunday corrections, so its sign is
            ''' opposite to WeeklyDiff.
            ''' </summary>
            Public Property TurnusUnplannedSum As Decimal       'Turnusstunden die im SOLL enthalten sind, aber nicht zu leisten sind
            Public Property TurnusUnplannedDetail As New List(Of String) 'Detail dazu als Text

            ''' <summary>
            ''' Holds every booked daily difference, the Sunday corrections and the manual bookings.
            ''' It is sorted by date only when the walk completes.
            ''' </summary>
            Public Property ForeCastDetailRows As New List(Of ForeCastDetails) 'Liste der Einträge eines Prognosezeitraumes

            Public ReadOnly Property Sum As Decimal
                Get
                    ' The projected balance: the account value plus every forecast bucket.
                    Return KontoSum + AbsenceSum + DeviationSum + DeviationRepSum + TurnusUnplannedSum + TurnusSum
                End Get
            End Property

            ''' <summary>
            ''' Builds a multi-line report: the horizon and exit date if any, then one line per
            ''' bucket with the label padded to 20 characters and the value padded to 7 with two
            ''' decimals.
            ''' </summary>
            Public ReadOnly Property ToString As String
                Get
                    Dim tmp As String = ""
                    If IsAustritt Then tmp = $" (Austritt: {Austritt:d})"
                    Dim a As Integer = 20
                    Dim b As Integer = 7
                    Return "Planung bis " &
                        EndDate.ToShortDateString &
                        tmp &
                        Environment.NewLine & Environment.NewLine &
                        "Abwesenheiten:".PadRight(a) & AbsenceSum.ToString("F2").PadLeft(b) & Environment.NewLine &
                        "Abweichungen:".PadRight(a) & DeviationSum.ToString("F2").PadLeft(b) & Environment.NewLine &
                        "Zykl. Abweich.:".PadRight(a) & DeviationRepSum.ToString("F2").PadLeft(b) & Environment.NewLine &
                        "Man. Buchungen:".PadRight(a) & KontoSum.ToString("F2").PadLeft(b) & Environment.NewLine &
                        "Ungeplant (von Turnus):".PadRight(a) & TurnusUnplannedSum.ToString("F2").PadLeft(b) & Environment.NewLine &
                        "Lagezuschläge (von Turnus):".PadRight(a) & TurnusSum.ToString("F2").PadLeft(b)

                End Get

            End Property

        End Class

        ''' <summary>
        ''' One dated entry of the forecast. Value holds the hours for that date, and Reason names
        ''' the bucket it came from.
        ''' </summary>
        Public Class ForeCastDetails
            Public Property [Date] As Date
            Public Property Reason As ForeCastDetailsReason
            Public ReadOnly Property ReasonText As String
                Get
                    ' The text comes from the Description attribute of the enum member.
                    Return Reason.GetEnumDescription
                End Get
            End Property
            Public Property Value As Decimal
        End Class

        ''' <summary>
        ''' Reason stored on detail rows; the Description texts are what ReasonText shows.
        ''' </summary>
        Enum ForeCastDetailsReason
            None

            <Description("Exkludierte Lagezuschläge (von Turnus)")>
            Turnus_ExcludeLZ

            <Description("Turnusabweichung")>
            Dev

            <Description("Ganztägige Abwesenheit")>
            Abs

            <Description("Zyklische Turnusabweichung")>
            DepRep

            <Description("Ungeplante Stunden (von Turnus)")>
            Turnus_unplanned

            <Description("Manuelle Buchung")>
            Manuelle_Buchung
        End Enum

        ''' <summary>
        ''' Holds the choice made per day in Forecast. None must stay 0 because the loop tests
        ''' Reason = 0 and Reason &gt; 0.
        ''' </summary>
        Enum DiffReason
            None
            Turnus_ExcludeLZ
            Dev
            Abs
            DepRep
        End Enum

    End Module
End Namespace
