Imports Chronos.Query.Vacation
Imports Xunit

''' <summary>The vacation calculation's queries against chronos_test, read as VacUserInfo and Vacation read them.</summary>
<Collection("chronos_test")>
Public Class VacationQueryTests
    ''' <summary>
    ''' Fixed employee ID for every row these tests write; the constructor wipes its rows first, so
    ''' each test starts from the same data whatever an earlier run left behind.
    ''' </summary>
    Private Const Uid As Integer = 90101

    Public Sub New()
        ChronosTestDb.Use()
        ' Each entry is a table plus its key column, completed by "=@p0", so the first statement
        ' reads DELETE FROM mitarbeiter WHERE ID=@p0.
        For Each t In {"mitarbeiter WHERE ID", "turnus WHERE MitarbeiterID", "abwkonten WHERE MitarbeiterID", "istzeiten WHERE MitarbeiterID", "sollzeiten_abwesend WHERE MitarbeiterID", "sollzeiten_ohneturnus WHERE MitarbeiterID", "usr_flags_date WHERE MitarbeiterID"}
            ChronosTestDb.Exec("DELETE FROM " & t & "=@p0", Uid)
        Next
        ChronosTestDb.Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, EintrittsDatum, URL_IsAutoCalc, URL_MonateAliquot) VALUES (@p0, 901, 'Urlaub', 'Uta', '2020-03-01', 1, 6)", Uid)
        ' The open 20-hour rota is inserted before the closed 38.5-hour one, so the ordering
        ' asserted below comes from the queries, not from insertion order.
        ChronosTestDb.Exec("INSERT INTO turnus (MitarbeiterID, Beginn, Ende, Wochenstunden) VALUES (@p0, '2022-01-01', NULL, 20), (@p0, '2020-03-01', '2021-12-31', 38.5)", Uid)
    End Sub

    <Fact>
    Public Sub UserInfoAndTurnusListAsTheCalculationReadsThem()
        ' Columns are read by position: 3 is the company, 6 the auto-calc flag, 14 the aliquot
        ' months, 15 and 16 the start and weekly hours of the earliest rota, so reordering the
        ' query's columns breaks these checks.
        Dim row = GetVacUserInfo(Uid).Rows(0)
        Assert.Equal(901, DirectCast(row.Item(3), Integer))
        Assert.Equal(1, DirectCast(row.Item(6), Integer))
        Assert.Equal(6, DirectCast(row.Item(14), Integer))
        Assert.Equal(#3/1/2020#, Convert.ToDateTime(row.Item(15)))   ' first turnus
        Assert.Equal(38.5D, CDec(row.Item(16)))

        ' From 01.01.2021 the rota ending 31.12.2021 still counts, and the open rota's NULL end
        ' comes back as 01.01.2072; de-AT prints 38.5 as 38,5.
        Dim turnusse = GetVacTurnusList(Uid, #1/1/2021#).Rows.Cast(Of DataRow)
        Assert.Equal({"01.03.2020-31.12.2021:38,5", "01.01.2022-01.01.2072:20"},
                     turnusse.Select(Function(r) $"{CDate(r(0)):dd.MM.yyyy}-{CDate(r(1)):dd.MM.yyyy}:{CDec(r(2)).ToString(Globalization.CultureInfo.GetCultureInfo("de-AT"))}").ToArray())
    End Sub

    <Fact>
    Public Sub EntryOnTheLeapDayIsCalculatedInYearsWithoutOne()
        ' Leaves one open rota that starts, like the entry, on 29.02.2024.
        ChronosTestDb.Exec("UPDATE mitarbeiter SET EintrittsDatum='2024-02-29' WHERE ID=@p0; DELETE FROM turnus WHERE MitarbeiterID=@p0 AND Ende IS NOT NULL; UPDATE turnus SET Beginn='2024-02-29' WHERE MitarbeiterID=@p0", Uid)
        Dim info As New Vacation.VacUserInfo(Uid)
        ' 2026 has no 29 February, so the new entitlement falls on the 28th; leap year 2028 keeps
        ' the 29th.
        Assert.Equal(#2/28/2026#, info.NeuerAnspruch(2026))
        Assert.Equal(#2/29/2028#, info.NeuerAnspruch(2028))
    End Sub

    <Fact>
    Public Sub AccountRowsUpToAndIncludingTheEndDay()
        ' Of these, the 01.02 row lies after the end day and GrundID 3 is not expected in the
        ' result, so only the 01.01 booking should come back.
        ChronosTestDb.Exec("INSERT INTO abwkonten (MitarbeiterID, GrundID, Tagesdatum, Wert, AbwKommentarID, ManKommentar) VALUES (@p0, 6, '2024-01-01', 200, 2, ''), (@p0, 6, '2024-02-01', 8, 100, 'Korrektur'), (@p0, 3, '2024-01-05', 5, 100, '')", Uid)
        ChronosTestDb.Exec("INSERT INTO istzeiten (MitarbeiterID, IstZeit, Beginn, Ende, GrundID) VALUES (@p0, 8, '2024-01-31 08:00', '2024-01-31 16:00', 6), (@p0, 8, '2024-02-01 08:00', '2024-02-01 16:00', 6)", Uid)

        ' The 31.01 working time is expected as a second row with -8 hours and the text
        ' Konsumation; the 01.02 one lies past the end day.
        Dim rows = GetVacAccountRows(Uid, #1/31/2024#).Rows.Cast(Of DataRow)
        ' Trim drops the trailing space left when column 4 is the empty comment of the first row.
        Assert.Equal({"1 01.01.2024 200 2", "2 31.01.2024 -8 0 Konsumation"},
                     rows.Select(Function(r) $"{DirectCast(r(0), Integer)} {DirectCast(r(1), Date):dd.MM.yyyy} {CDec(r(2)):0.##} {DirectCast(r(3), Integer)} {r(4)}".Trim).ToArray())
    End Sub

    <Fact>
    Public Sub MaternityLeaveOnlyApprovedAndNotEndedBefore()
        ' Only the 2023 leave qualifies: the 2024 one has status 1, and the 2021 one ended before
        ' 01.01.2022.
        ChronosTestDb.Exec("INSERT INTO sollzeiten_abwesend (MitarbeiterID, Beginn, Ende, GrundID, Status) VALUES (@p0, '2023-01-01', '2023-06-30', 12, 2), (@p0, '2024-01-01', '2024-06-30', 12, 1), (@p0, '2021-01-01', '2021-06-30', 12, 2)", Uid)
        Dim rows = GetVacMaternityLeaveList(Uid, #1/1/2022#).Rows
        Assert.Equal(1, rows.Count)
        Assert.Equal(#1/1/2023#, Convert.ToDateTime(rows(0)(0)))
    End Sub

    <Fact>
    Public Sub FutureConsumptionCountsPlannedVacationAndScheduleFreeVacationOfEqualHours()
        Dim rota = ChronosTestDb.Exec("SELECT ID FROM turnus WHERE MitarbeiterID=@p0 AND Ende IS NULL", Uid)
        ' seq_1_to_7 gives one day row per Tag 1 to 7, each 4 hours from 08:00 to 12:00, so any
        ' planned day is worth 4 hours.
        ChronosTestDb.Exec("INSERT INTO turnustag (TurnusID, Tag, SollArbeitszeit, Beginn, Ende) SELECT @p0, seq, 4, '08:00', '12:00' FROM seq_1_to_7", rota)
        ChronosTestDb.Exec("INSERT INTO sollzeiten_abwesend (MitarbeiterID, Beginn, Ende, GrundID, Status) VALUES (@p0, @p1, @p1, 6, 2)", Uid, Today.AddDays(10))
        ChronosTestDb.Exec("INSERT INTO sollzeiten_ohneturnus (MitarbeiterID, SollArbeitszeit, Beginn, Ende, GrundID, Status) VALUES (@p0, 4, @p1, @p1, 6, 3)", Uid, Today.AddDays(11).AddHours(8))
        ' The planned day in 10 days (4 h, status 2) plus the schedule-free 4 h in 11 days (status
        ' 3) give 4 + 4 hours consumed, returned as -8.
        Assert.Equal(-8D, GetVacFutureConsumption(Uid, Today.AddDays(1), Today.AddDays(30)))
    End Sub

    <Fact>
    Public Sub ResetCalcDateSetsYesterdayForAutoCalcUsers()
        ' A calc date of now, which ResetCalcDate must move back.
        ChronosTestDb.Exec("INSERT INTO usr_flags_date (MitarbeiterID, Flag, Value) VALUES (@p0, 'VacCalced', NOW())", Uid)
        Assert.True(Vacation.Vacation.IsVacAutoVac(Uid))
        Assert.True(Vacation.Vacation.ResetCalcDate(Uid))
        Assert.Equal(Today.AddDays(-1), Vacation.Vacation.LastAutoCalcDate(Uid).Date)

        ChronosTestDb.Exec("UPDATE mitarbeiter SET URL_IsAutoCalc=0 WHERE ID=@p0", Uid)
        ' With auto-calc switched off the reset is refused.
        Assert.False(Vacation.Vacation.ResetCalcDate(Uid))
    End Sub
End Class
