Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices
Imports Xunit

''' <summary>
''' The main window's end and its Administration menu as a system administrator of company 1 whom
''' the test makes in chronos_test (sysadmin / System2025, 20 hours a week, automatic vacation; the
''' login checks the hash, and only that Passwort is not empty).
''' </summary>
<Collection("chronos_test")>
Public Class SysAdminTests
    Implements IDisposable

    Private Const Uid As Integer = 925

    Public Sub New()
        ChronosTestDb.Use()
        Dispose()
        ChronosTestDb.Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, EintrittsDatum, URL_IsAutoCalc, Benutzername, Passwort, PwdSalt, PwdHash)
            VALUES (@p0, 1, 'Admin', 'System', '2024-01-01', 1, 'sysadmin', '-', 'U3lzQWRtaW4=', TO_BASE64(UNHEX(SHA2(CONCAT('System2025', FROM_BASE64('U3lzQWRtaW4=')), 256))));
            INSERT INTO admin_global (MitarbeiterID) VALUES (@p0); INSERT INTO turnus (MitarbeiterID, Beginn, Wochenstunden) VALUES (@p0, '2024-01-01', 20)", Uid)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each t In {"admin_global", "turnus", "abwkonten", "usr_settings"}
            ChronosTestDb.Exec("DELETE FROM " & t & " WHERE MitarbeiterID=@p0", Uid)
        Next
        ChronosTestDb.Exec("DELETE FROM mitarbeiter WHERE ID=@p0", Uid)
    End Sub

    ''' <summary>Programm › Beenden closes the main window, and My.Application's end of the program follows.</summary>
    <Fact>
    Public Sub BeendenSavesTheSettingsAndDeletesTheSession()
        RunProgram(Sub(main)
                       Assert.Empty(Login(main, "sysadmin", "System2025"))
                       main.SessionID = Query.Sessions.SetSession()
                       Item(main, "miQuickmenu").PerformClick()
                       Item(main, "miEnd").PerformClick()
                       GetType(WindowsFormsApplicationBase).GetMethod("OnShutdown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Chronos.My.MyProject.Application, Nothing)
                       Assert.Equal(0L, ChronosTestDb.Exec("SELECT COUNT(*) FROM sessions WHERE ID=@p0", main.SessionID))
                       Assert.Equal("False", ChronosTestDb.Exec("SELECT Value FROM usr_settings WHERE MitarbeiterID=@p0 AND `Key`=@p1", Uid, "Main\Quickmenu"))
                   End Sub)
    End Sub

    ''' <summary>Administration › Urlaub Typ1 neu berechnen books the entitlement of the vacation year: 20 hours times 5 weeks.</summary>
    <Fact>
    Public Sub UrlaubTyp1NeuBerechnenBooksTheAnnualVacation()
        RunProgram(Sub(main)
                       Assert.Empty(Login(main, "sysadmin", "System2025"))
                       Assert.Equal({"Der Urlaubsanspruch (Typ1) wurde für alle Mitarbeiter neu berechnet."}, Messages(Sub() Item(main, "miRecalcVacOld").PerformClick()))
                       Assert.Equal(100D, CDec(ChronosTestDb.Exec("SELECT Wert FROM abwkonten WHERE MitarbeiterID=@p0 AND GrundID=6 AND Geloschen=0", Uid)))
                   End Sub)
    End Sub

End Class
