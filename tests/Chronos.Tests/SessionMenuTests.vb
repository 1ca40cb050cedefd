Imports System.Reflection
Imports Xunit

''' <summary>
''' The menus Programm, Fenster and Optionen, the quick toolbar, the inactivity timeout and the
''' program's handler of unhandled exceptions, against chronos_test: admin of company 1, and Karla
''' Kennwort (80002, kennwort20 / Alt2025x) who changes her password.
''' </summary>
<Collection("chronos_test")>
Public Class SessionMenuTests
    Implements IDisposable

    Private Const Uid As Integer = 80002

    Public Sub New()
        ChronosTestDb.Use()
        Dispose()
        ChronosTestDb.Exec("DELETE FROM mitarbeiter WHERE ID=@p0", Uid)
        ChronosTestDb.Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, EintrittsDatum, Benutzername, Passwort, PwdSalt, PwdHash)
            VALUES (@p0, 1, 'Kennwort', 'Karla', '2024-01-01', 'kennwort20', '-', 'S2FybGE=', TO_BASE64(UNHEX(SHA2(CONCAT('Alt2025x', FROM_BASE64('S2FybGE=')), 256))))", Uid)
        ChronosTestDb.Exec("SELECT sf_NeueFirma('Testgruppe Sitzung', 800, 'T800', 'Testbetrieb 800')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ChronosTestDb.Use()
        ChronosTestDb.Exec("DELETE FROM usr_settings WHERE MitarbeiterID IN (1, @p0) AND `Key` IN ('Main\\NoLogout', 'Main\\Quickmenu')", Uid)
    End Sub

    ''' <summary>The timer's count of seconds without input; the test lets all but the last of the 15 minutes pass.</summary>
    Private Sub AlmostTimedOut(main As frmMain)
        GetType(frmMain).GetField("intInactiveSeconds", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(main, 899)
    End Sub

    ''' <summary>Programm › Passwort ändern: after it, the new password logs Karla in.</summary>
    <Fact>
    Public Sub PasswortAendernSetsTheNewPassword()
        RunProgram(Sub(main)
                       Assert.Empty(Login(main, "kennwort20", "Alt2025x"))
                       Item(main, "miPasswortAendern").PerformClick()
                       Dim f = main.MdiChildren.OfType(Of frmPasswortAendern).Single
                       f.txtOldPWD.Text = "Alt2025x"
                       f.txtNewPWD.Text = "Neu2026Kennwort"
                       f.txtNewPWD2.Text = "Neu2026Kennwort"
                       f.ValidateChildren()
                       Assert.Empty(Messages(Sub() f.cmdSpeichern.PerformClick()))
                       Assert.True(f.IsDisposed)
                       Messages(Sub() Item(main, "miLogoff").PerformClick())
                       Assert.Empty(Login(main, "kennwort20", "Neu2026Kennwort"))
                       Assert.Equal(Uid, CurrentUser.UserID)
                   End Sub)
    End Sub

    ''' <summary>Programm › Betriebs-Nr ändern (logged off) points the login window and the settings file at company 800.</summary>
    <Fact>
    Public Sub BetriebsNrAendernSetsTheCompanyOfTheLogin()
        RunProgram(Sub(main)
                       Dim login = DirectCast(main.OpenMDIChild_Once(New frmLogin), frmLogin)
                       Answer(Of Base.frmInputForm)(Sub() Item(main, "miBetriebsNrAendern").PerformClick(),
                                                    Sub(f)
                                                        Descendants(f).OfType(Of TextBox).Single.Text = "800"
                                                        Descendants(f).OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                                    End Sub)
                       Assert.Equal(800, login.CompanyId)
                       Assert.Equal("Betriebs-Nr. 800", Item(main, "tsAktuellerBetrieb").Text)
                       Assert.Contains("CompanyID=800", IO.File.ReadAllText(mdlConfig.IniPath))
                   End Sub)
    End Sub

    ''' <summary>Fenster › Alle schließen closes the windows, the absences among them.</summary>
    <Fact>
    Public Sub AlleSchliessenClosesEveryWindow()
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Messages(Sub() Item(main, "miAbwesenheit").PerformClick())
                       Assert.Contains(main.MdiChildren, Function(f) TypeOf f Is frmAbwesenheit)
                       Item(main, "miCloseAll").PerformClick()
                       Assert.Empty(main.MdiChildren)
                   End Sub)
    End Sub

    ''' <summary>Optionen › Logout bei Timeout deaktivieren, confirmed with the password: 15 minutes without input leave admin logged in.</summary>
    <Fact>
    Public Sub NoLogoutKeepsTheUserLoggedInAfterTheTimeout()
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Answer(Of frmPasswortDialog)(Sub() Item(main, "miNoLogout").PerformClick(),
                                                    Sub(d)
                                                        d.txtPWD.Text = "Chronos2025"
                                                        d.cmdSpeichern.PerformClick()
                                                    End Sub)
                       AlmostTimedOut(main)
                       ' The timeout saves the settings, the option among them.
                       Assert.Empty(Messages(Sub() WaitFor(Function() "True".Equals(ChronosTestDb.Exec("SELECT Value FROM usr_settings WHERE MitarbeiterID=1 AND `Key`=@p0", "Main\NoLogout")))))
                       Assert.True(CurrentUser.IsLoggedOn)
                       Assert.Contains(main.MdiChildren, Function(f) TypeOf f Is frmZeitterminalV2)
                   End Sub)
    End Sub

    ''' <summary>After 15 minutes without input the program logs admin off, ends the connection and says so; admin logs in again.</summary>
    <Fact>
    Public Sub InactivityLogsOffAfterFifteenMinutes()
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       AlmostTimedOut(main)
                       Dim texts = Messages(Sub() WaitFor(Function() Not CurrentUser.IsLoggedOn))
                       Assert.Equal({"15 Minuten inaktiv: Die Datenbankverbindung wurde getrennt." & Environment.NewLine & Environment.NewLine & "Bitte melden Sie sich erneut an."}, texts)
                       Assert.IsType(Of frmLogin)(Assert.Single(main.MdiChildren))
                       Assert.Empty(Login(main, "admin", "Chronos2025"))
                   End Sub)
    End Sub

    ''' <summary>Optionen › Schnellmenü hides and shows the quick toolbar; its buttons open their windows through the menu items.</summary>
    <Fact>
    Public Sub SchnellmenuButtonsOpenTheirWindows()
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Item(main, "miQuickmenu").PerformClick()
                       Assert.False(main.tsUserspecificUser.Visible)
                       Item(main, "miQuickmenu").PerformClick()
                       Assert.True(main.tsUserspecificUser.Visible)
                       Item(main, "miCloseAll").PerformClick()
                       Messages(Sub()
                                    For Each b In {"Terminal", "TurAbw", "Abwesenheit", "Monatszettel", "Dienstplan", "Urlaubsplan", "Terminkalender", "Mitarbeiter"}
                                        Item(main, "miUserspecificUser" & b).PerformClick()
                                    Next
                                End Sub)
                       ' The time sheet loads its account block in the background; the test ends after it.
                       WaitFor(Function() Not main.MdiChildren.OfType(Of frmMonatszettel).Single.bwKontoBlock.IsBusy)
                       Assert.Equal({GetType(frmZeitterminalV2), GetType(frmSollOhneTurnus), GetType(frmAbwesenheit), GetType(frmMonatszettel), GetType(frmDienstplanV2), GetType(frmUrlaubsplan), GetType(frmTerminkalender), GetType(frmMitarbeiter)},
                                    main.MdiChildren.Select(Function(f) f.GetType))
                   End Sub)
    End Sub

    ''' <summary>An exception that no code catches ends in the program's error dialog.</summary>
    <Fact>
    Public Sub UnhandledExceptionShowsTheErrorDialog()
        UnhandledException.UnhandledExceptions.Initialize()
        Try
            RunProgram(Sub(main)
                           ' The main window's drawing fails once.
                           Dim thrown = False
                           AddHandler main.Paint, Sub()
                                                      If thrown Then Return
                                                      thrown = True
                                                      Throw New InvalidOperationException("kaputt")
                                                  End Sub
                           Dim texts = Messages(Sub()
                                                    main.Invalidate()
                                                    WaitFor(Function() thrown)
                                                End Sub)
                           Assert.StartsWith("Unbehandelte Ausnahme: kaputt", Assert.Single(texts))
                       End Sub)
        Finally
            ' The handlers that the start adds stay for this test only.
            Dim handler = Function(name As String, t As Type) [Delegate].CreateDelegate(t, GetType(UnhandledException.UnhandledExceptions).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Static))
            RemoveHandler Application.ThreadException, DirectCast(handler("ThreadExHandler", GetType(Threading.ThreadExceptionEventHandler)), Threading.ThreadExceptionEventHandler)
            RemoveHandler AppDomain.CurrentDomain.UnhandledException, DirectCast(handler("ExHandler", GetType(UnhandledExceptionEventHandler)), UnhandledExceptionEventHandler)
        End Try
    End Sub

End Class
