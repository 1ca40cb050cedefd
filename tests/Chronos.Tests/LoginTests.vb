Imports Xunit

''' <summary>
''' The start and the login as the program runs them: the shipped settings file, the main window,
''' frmLogin's own button against the test database (chronos_test, seed: admin / Chronos2025 of
''' company 1, benutzer / Benutzer2025), message boxes answered the way a user does.
''' </summary>
<Collection("chronos_test")>
Public Class LoginTests

    <Fact>
    Public Sub ShippedSettingsPointAtTheLocalDatabaseOfTheSeedCompany()
        Assert.True(mdlConfig.LoadIni())
        Assert.Equal("127.0.0.1", Base.Database.ConnStr.ConnStr.Host)
        Assert.Equal("chronos", Base.Database.ConnStr.ConnStr.DB)
        Assert.Equal(1, Base.Database.Database.CompanyID)
        Assert.Equal(Base.DriverTypes.AdoNET, Base.Database.Database.DriverType)
        Assert.StartsWith("http://127.0.0.1:", mdlConfig.URL_PhpScript_GetVewVersion)
    End Sub

    ' The driver switch at login rewrites the settings file: what SaveIni writes, LoadIni reads back.
    <Fact>
    Public Sub SaveIniKeepsTheConnectionAndTheUrls()
        mdlConfig.LoadIni()
        Dim file = IO.Path.GetTempFileName()
        Try
            Base.Database.ConnStr.ConnStr.CompanyID = 7
            mdlConfig.SaveIni(file)
            Base.Database.ConnStr.ConnStr.CompanyID = 0
            Base.Database.ConnStr.ConnStr.Host = "anderswo"
            mdlConfig.URL_iCal_Desc = ""
            Assert.True(mdlConfig.LoadIni(file))
            Assert.Equal(7, Base.Database.Database.CompanyID)
            Assert.Equal("127.0.0.1", Base.Database.ConnStr.ConnStr.Host)
            Assert.Equal("chronos", Base.Database.ConnStr.ConnStr.Pwd)
            Assert.Equal("http://127.0.0.1:8085/doc/ical.html", mdlConfig.URL_iCal_Desc)
            Assert.Equal("http://127.0.0.1:8085/ical.php?token=a%2Bb", mdlConfig.URL_Scripts_iCal("a+b"))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub AdministratorLogsInAndOffAgain()
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")

                       Assert.True(CurrentUser.IsLoggedOn)
                       Assert.Equal(1, CurrentUser.CompanyID)
                       Assert.Equal("Chronos Administrator (admin)", Item(main, "tsUser").Text)
                       Assert.Contains("Musterfirma", Item(main, "tsAktuellerBetrieb").Text)
                       Assert.True(Item(main, "miManagement").Available)
                       Assert.False(Item(main, "miLogin").Available)
                       Assert.DoesNotContain(main.MdiChildren, Function(f) TypeOf f Is frmLogin)
                       ' The autostart opens the time terminal (on unless the user turned it off).
                       Assert.Contains(main.MdiChildren, Function(f) TypeOf f Is frmZeitterminalV2)

                       ' Optionen › Loginlink erstellen takes the login's password (typed from Application.Idle) and puts a starter on the desktop.
                       Dim typed = False
                       Dim typePassword As EventHandler = Sub()
                                                              Dim d = Application.OpenForms.OfType(Of frmPasswortDialog).SingleOrDefault(Function(x) x.Visible)
                                                              If d Is Nothing OrElse typed Then Return
                                                              typed = True
                                                              d.txtPWD.Text = "Chronos2025"
                                                              d.cmdSpeichern.PerformClick()
                                                              d.Close()
                                                          End Sub
                       AddHandler Application.Idle, typePassword
                       Dim link = Assert.Single(Messages(Sub() Item(main, "LoginlinkErstellenToolStripMenuItem").PerformClick()))
                       RemoveHandler Application.Idle, typePassword
                       Assert.EndsWith("' wurde auf dem Desktop erstellt.", link)
                       IO.File.Delete(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), link.Split("'"c)(1) & ".desktop"))

                       ' Programm › Abmelden, answered with Ja: every window closes and the login is back.
                       Dim texts = Messages(Sub() Item(main, "miLogoff").PerformClick())
                       Assert.Contains("Beim Abmelden werden alle offenen Fenster geschlossen.", texts)
                       Assert.False(CurrentUser.IsLoggedOn)
                       Assert.Equal("Nicht angemeldet.", Item(main, "tsUser").Text)
                       Assert.IsType(Of frmLogin)(Assert.Single(main.MdiChildren.Where(Function(f) f.Visible)))
                   End Sub)
    End Sub

    <Fact>
    Public Sub LoginRefusesEmptyNameAndWrongPassword()
        RunProgram(Sub(main)
                       Assert.Equal({"Kein Benutzername angegeben."}, Login(main, "  ", "egal"))
                       Assert.Equal({"Benutzername nicht vorhanden oder Passwort falsch."}, Login(main, "benutzer", "falsch"))
                       Assert.Equal({"Benutzername nicht vorhanden oder Passwort falsch."}, Login(main, "niemand", "Benutzer2025"))
                       ' An archived employee keeps name and password but is refused as unknown: his password is not checked, so no failure is counted.
                       ChronosTestDb.Exec("UPDATE mitarbeiter SET geloschen=1, FailedPasswordAttemptCount=0 WHERE ID=2")
                       Try
                           Assert.Equal({"Benutzername nicht vorhanden oder Passwort falsch."}, Login(main, "benutzer", "Benutzer2025"))
                           Assert.Equal(0, CInt(ChronosTestDb.Exec("SELECT FailedPasswordAttemptCount FROM mitarbeiter WHERE ID=2")))
                       Finally
                           ChronosTestDb.Exec("UPDATE mitarbeiter SET geloschen=0 WHERE ID=2")
                       End Try
                       Assert.False(CurrentUser.IsLoggedOn)
                       Assert.Contains(main.MdiChildren, Function(f) TypeOf f Is frmLogin)
                   End Sub)
    End Sub

End Class
