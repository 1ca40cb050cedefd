Imports Xunit

''' <summary>
''' The roster's data (TimePlanner.Data.Company, read with the database's TURNUSWOCHE/TURNUSTAG) and
''' the program's own rota rule (Turnus.GetTurnus/GetTurnusLines over GetTurnusseBetweenDates) give
''' the same shifts for every day of a week with a rota change
''' (two-week rota from a Wednesday, three-week rota from a Thursday).
''' </summary>
<Collection("chronos_test")>
Public Class RosterDataTests
    ''' <summary>
    ''' Company the constructor files the employee under; the first test loads its roster by this
    ''' ID.
    ''' </summary>
    Private Const CompanyId As Integer = 902
    ''' <summary>
    ''' Employee whose rows the constructor deletes and rebuilds, so every fact starts from the same
    ''' two rotas whatever an earlier run left.
    ''' </summary>
    Private Const Uid As Integer = 90201

    Public Sub New()
        ChronosTestDb.Use()
        ' turnustag rows are reached only through their rota's MitarbeiterID, so they must go
        ' before the turnus rows they join on.
        ChronosTestDb.Exec("DELETE tt FROM turnustag tt JOIN turnus t ON t.ID=tt.TurnusID WHERE t.MitarbeiterID=@p0", Uid)
        ' Each entry is a table plus its key column; appending "=@p0" completes the filter, e.g.
        ' "DELETE FROM mitarbeiter WHERE ID=@p0".
        For Each t In {"turnus WHERE MitarbeiterID", "mitarbeiter WHERE ID", "sollzeiten_abwesend WHERE MitarbeiterID", "sollzeiten_ohneturnus WHERE MitarbeiterID"}
            ChronosTestDb.Exec("DELETE FROM " & t & "=@p0", Uid)
        Next
        ChronosTestDb.Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname) VALUES (@p0, @p1, 'Dienst', 'Dora')", Uid, CompanyId)
        ' Two weeks from Wednesday 03.01.2024, then three weeks from Thursday 18.01.2024.
        AddRota("2024-01-03", 2, {(1, 1, "08:00", "12:00"), (1, 4, "08:00", "16:00"), (2, 1, "12:00", "20:00"), (2, 3, "06:00", "14:00")})
        ' Lines are (rota week, weekday 1-7, start, end). This rota begins on a Thursday inside
        ' the first rota's second week.
        AddRota("2024-01-18", 3, {(1, 4, "07:00", "15:00"), (1, 6, "09:00", "13:00"), (2, 1, "10:00", "18:00"), (3, 7, "08:00", "12:00")})
    End Sub

    ''' <summary>
    ''' Inserts the rota header and reads its generated ID with LAST_INSERT_ID in the same batch,
    ''' then adds one turnustag row per line, all with activity 1.
    ''' </summary>
    Private Shared Sub AddRota(begin As String, rythmus As Integer, lines As (Week As Integer, Day As Integer, Von As String, Bis As String)())
        Dim id = CInt(ChronosTestDb.Exec("INSERT INTO turnus (MitarbeiterID, Beginn, Rythmus, Wochenstunden) VALUES (@p0, @p1, @p2, 20); SELECT LAST_INSERT_ID();", Uid, begin, rythmus))
        For Each l In lines
            ChronosTestDb.Exec("INSERT INTO turnustag (TurnusID, TurnusWoche, Tag, Beginn, Ende, TaetigkeitID) VALUES (@p0, @p1, @p2, @p3, @p4, 1)", id, l.Week, l.Day, l.Von, l.Bis)
        Next
    End Sub

    <Fact>
    Public Sub CompanyLoadsTheWeekTheWayTheRotaRuleSays()
        ' Runs from a Monday in week 2 of the first rota to a Sunday four weeks on, so both rotas
        ' and the change-over fall inside.
        Dim von = #1/8/2024#, bis = #2/4/2024#
        Dim company As New TimePlanner.Data.Company(CompanyId, von, bis, False)
        Dim fromDatabase = company.Members.Get(Uid).Turnus.Select(Function(t) $"{t.Begin:dd.MM. HH:mm}-{t.End:HH:mm}").ToList()

        Dim rotas = Query.Turnus.mdlQuery_Turnus.GetTurnusseBetweenDates(Uid, Query.Turnus.mdlQuery_Turnus.IdType.UserId, von, bis)
        Dim fromRule As New List(Of String)
        Dim day = von
        While day <= bis
            ' Days for which GetTurnus returns Nothing add no line.
            Dim t = Turnus.GetTurnus(rotas, day)
            ' A line's Begin and End are added to the day's midnight, so they act as offsets into
            ' that day.
            If t IsNot Nothing Then fromRule.AddRange(Turnus.GetTurnusLines(t, day).Select(Function(l) $"{day:dd.MM.} {day + l.Begin:HH:mm}-{day + l.End:HH:mm}"))
            day = day.AddDays(1)
        End While

        ' Weeks count Monday to Sunday from each rota's start week. The first rota gives week 2
        ' Monday and Wednesday, then week 1 Monday. From the Thursday the second rota takes over:
        ' 07-15 replaces the first rota's 08-16. Its week 1 Saturday, week 2 Monday and week 3
        ' Sunday follow.
        Dim expected = {"08.01. 12:00-20:00", "10.01. 06:00-14:00", "15.01. 08:00-12:00", "18.01. 07:00-15:00", "20.01. 09:00-13:00", "22.01. 10:00-18:00", "04.02. 08:00-12:00"}
        Assert.Equal(expected, fromRule)
        ' Both sources must give this exact ordered list, so a gap between loader and rule fails
        ' one of the two asserts.
        Assert.Equal(expected, fromDatabase)
    End Sub

    <Fact>
    Public Sub NightShiftEndsTheNextMorning()
        ' A one-week rota whose end is before its start; starting later than the three-week rota,
        ' it replaces that rota's Monday 10-18.
        AddRota("2024-01-22", 1, {(1, 1, "22:00", "06:00")})
        Dim m = New TimePlanner.Data.Company(CompanyId, #1/22/2024#, #1/28/2024#, False).Members.Get(Uid)
        ' The end is formatted with its date, so the assert checks the shift rolls over into the
        ' next day.
        Assert.Equal({"22.01. 22:00-23.01. 06:00"}, m.Turnus.Select(Function(t) $"{t.Begin:dd.MM. HH:mm}-{t.End:dd.MM. HH:mm}"))
    End Sub

    <Fact>
    Public Sub SecondRotaFromTheSameDayReplacesTheFirst()
        ' Same start day as the three-week rota. Only 11-19 is expected, so this rota, inserted
        ' later, wins and the other's Monday and Sunday lines vanish.
        AddRota("2024-01-18", 1, {(1, 1, "11:00", "19:00")})
        Dim von = #1/22/2024#, bis = #1/28/2024#
        Dim shifts = Function(m As TimePlanner.Data.Member) m.Turnus.Select(Function(t) $"{t.Begin:dd.MM. HH:mm}-{t.End:HH:mm}").ToList()
        Assert.Equal({"22.01. 11:00-19:00"}, shifts(New TimePlanner.Data.Company(CompanyId, von, bis, False).Members.Get(Uid)))
        ' The same week read a second way, through a company built with ID 0 and GetData, must
        ' give the same shift.
        Assert.Equal({"22.01. 11:00-19:00"}, shifts(New TimePlanner.Data.Company(0, von, bis, False).GetData(Uid)))
    End Sub
End Class
