Imports Xunit

''' <summary>
''' What the login of admin (company 1, chronos_test) runs by itself: the automatic bookings, the
''' terminal file import, the request counters and the driver check. Emil Auto (80001, terminal
''' card 4711) works Monday to Sunday 08:00–16:00 and is booked automatically.
''' </summary>
<Collection("chronos_test")>
Public Class LoginAutomaticsTests
    Implements IDisposable

    Private Const Uid As Integer = 80001

    Public Sub New()
        ChronosTestDb.Use()
        Dispose()
        ChronosTestDb.Exec("DELETE tt FROM turnustag tt JOIN turnus t ON t.ID=tt.TurnusID WHERE t.MitarbeiterID=@p0", Uid)
        For Each t In {"turnus", "istzeiten", "istzeiten_imp", "usr_flags_date", "sollzeiten_abwesend", "sollzeiten_ohneturnus"}
            ChronosTestDb.Exec("DELETE FROM " & t & " WHERE MitarbeiterID=@p0", Uid)
        Next
        ChronosTestDb.Exec("DELETE FROM mitarbeiter WHERE ID=@p0; DELETE FROM firma_flags_date WHERE FirmaID=1", Uid)
        ChronosTestDb.Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, ExterneMAID, TaetigkeitID, EintrittsDatum, IsAutoBook) VALUES (@p0, 1, 'Auto', 'Emil', '4711', 1, '2020-01-01', 1)", Uid)
        Dim rota = ChronosTestDb.Exec("INSERT INTO turnus (MitarbeiterID, Beginn, Rythmus, Wochenstunden) VALUES (@p0, '2024-01-01', 1, 56); SELECT LAST_INSERT_ID();", Uid)
        ChronosTestDb.Exec("INSERT INTO turnustag (TurnusID, Tag, SollArbeitszeit, SollArbeitszeit_SumTag, Beginn, Ende, TaetigkeitID) SELECT @p0, seq, 8, 8, '08:00', '16:00', 1 FROM seq_1_to_7", rota)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The program keeps company settings for its whole run: the terminal goes off, not away.
        ChronosTestDb.Use()
        ChronosTestDb.Exec("REPLACE INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, 'False')", "Interfaces\GatActive")
    End Sub

    ''' <summary>Emil was last booked automatically three days ago: the login books his pattern up to today.</summary>
    <Fact>
    Public Sub LoginBooksThePatternOfAutomaticallyBookedStaff()
        ChronosTestDb.Exec("INSERT INTO usr_flags_date (MitarbeiterID, Flag, Value) VALUES (@p0, 'LastAutoBook', @p1)", Uid, Today.AddDays(-3))
        RunProgram(Sub(main) Assert.Empty(Login(main, "admin", "Chronos2025")))
        ChronosTestDb.Use()
        Assert.Equal(Today, CDate(ChronosTestDb.Exec("SELECT Value FROM usr_flags_date WHERE MitarbeiterID=@p0 AND Flag='LastAutoBook'", Uid)))
        Assert.Equal("08:00:00-16:00:00", ChronosTestDb.Exec("SELECT CONCAT(TIME(Beginn), '-', TIME(Ende)) FROM istzeiten WHERE MitarbeiterID=@p0 AND DATE(Beginn)=@p1", Uid, Today))
    End Sub

    ''' <summary>With the Gantner terminal on, the login imports its booking file and deletes it.</summary>
    <Fact>
    Public Sub LoginImportsTheGantnerBookingFile()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "gantner20.txt")
        IO.File.WriteAllText(file, "1;1;" & Today.ToString("yyyyMMdd") & "073000;1;1;1;4711;" & Uid & ";")
        ChronosTestDb.Exec("REPLACE INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, 'True'), (1, @p1, @p2)", "Interfaces\GatActive", "Interfaces\GatImportPath", file)
        RunProgram(Sub(main) Assert.Equal({"Datei(en) verarbeitet: Es wurden 1 Buchungen importiert. "}, Login(main, "admin", "Chronos2025")))
        ChronosTestDb.Use()
        Assert.False(IO.File.Exists(file))
        Assert.Equal(Today.AddHours(7.5), CDate(ChronosTestDb.Exec("SELECT Zeitstempel FROM istzeiten_imp WHERE MitarbeiterID=@p0", Uid)))
    End Sub

    ''' <summary>A new absence request and a new deviation request each raise their counter by one.</summary>
    <Fact>
    Public Sub LoginCountsTheNewRequests()
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Dim before = (main.tsmiNewRequestsAbsence.Value, main.tsmiNewRequestsDeviation.Value)
                       Messages(Sub() main.miLogoff.PerformClick())
                       ChronosTestDb.Exec("INSERT INTO sollzeiten_abwesend (MitarbeiterID, Beginn, Ende, GrundID, Status) VALUES (@p0, @p1, @p1, 6, 1);
                           INSERT INTO sollzeiten_ohneturnus (MitarbeiterID, Beginn, Ende, TaetigkeitID, Status) VALUES (@p0, @p2, @p3, 1, 1)", Uid, Today.AddDays(30), Today.AddDays(31).AddHours(8), Today.AddDays(31).AddHours(12))
                       Login(main, "admin", "Chronos2025")
                       Assert.Equal((before.Item1 + 1, before.Item2 + 1), (main.tsmiNewRequestsAbsence.Value, main.tsmiNewRequestsDeviation.Value))
                   End Sub)
    End Sub

    ''' <summary>The first login of a computer checks the ADO.NET driver, switches to it and rewrites the settings file.</summary>
    <Fact>
    Public Sub FirstLoginSwitchesToTheNetDriver()
        ' As on a computer that never logged in: no result of the check, neither stored nor kept by the program.
        ChronosTestDb.Exec("DELETE FROM firma_settings WHERE FirmaID=1 AND `Key` LIKE 'Debug_NetConnectorTest%'")
        Settings.Settings.Companys(1).NetConnectorTest = ""
        RunProgram(Sub(main)
                       Dim before = Base.Database.Database.Connection
                       Login(main, "admin", "Chronos2025")
                       Assert.NotSame(before, Base.Database.Database.Connection)
                       Assert.StartsWith("[Server]", IO.File.ReadAllText(mdlConfig.IniPath))
                       Messages(Sub() main.miLogoff.PerformClick())
                   End Sub)
        ChronosTestDb.Use()
        Assert.Equal("Using AdoNET", ChronosTestDb.Exec("SELECT Value FROM firma_settings WHERE FirmaID=1 AND `Key` LIKE 'Debug_NetConnectorTest%'"))
    End Sub

End Class
