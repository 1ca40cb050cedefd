Imports System.IO
Imports Base
Imports Base.Extensions
Imports Base.Updater
Imports Xunit

''' <summary>
''' The jobs that reach servers outside, against the stand-ins of stubs/servers: Info › Versionsinfo
''' and the update check before the login (update server), Verwaltung › ApoSMS (the SMS provider's
''' send script) and Druckmanager › E-Mails senden (SMTP), in the program against chronos_test.
''' </summary>
<Collection("chronos_test")>
Public Class OutsideServersTests

    Private Shared ReadOnly Current As Version = Updater.CurrentVersion()
    Private Shared ReadOnly Newer As New Version(Current.Major, Current.Minor + 1, 0, 0)

    ''' <summary>
    ''' The update server offers Newer but keeps Current as the minimum, so the update is optional.
    ''' The version window shows that wording, Newer in brackets form, and the change lines.
    ''' </summary>
    <Fact>
    Public Sub VersionInfoShowsTheOfferedVersionAndItsChanges()
        Using server As New StandIn("update")
            ' The indented line after the changes= entry is expected back as the second line of
            ' the info text, after vbLf and without its leading spaces.
            server.SetRelease("newversion=" & Newer.ToString, "minversion=" & Current.ToString,
                              "changes=Version " & Newer.ToString, "  - Dienstplan druckt Summen")
            RunProgram(Sub(main)
                           ' The script URL is redirected inside the running program and before
                           ' the menu click, so the version query goes to the local StandIn on its
                           ' free port.
                           mdlConfig.URL_PhpScript_GetVewVersion = server.Url & "/getnewversion.php"
                           ' The window is closed by WhileShown right after look returns. Its
                           ' texts are therefore copied into this tuple and compared only after
                           ' the dialog has ended.
                           Dim shown As (String, String, String) = Nothing
                           WhileShown(Of frmVersionInfo)(Sub() main.miVersInfo.PerformClick(),
                                                         Sub(f) shown = (f.lblMessage.Text, f.lblNewVersion.Text, f.rtxtInfo.Text))
                           ' The message keeps its trailing space. The optional wording follows
                           ' from newversion being above Current while minversion equals Current.
                           Assert.Equal(("Ein optionales Update ist verfügbar. ", Newer.ToStringRevInBrackets,
                                         "Version " & Newer.ToString & vbLf & "- Dienstplan druckt Summen"), shown)
                       End Sub)
        End Using
    End Sub

    ' Programm › Anmelden asks the update server first: no login while the version is expired.
    <Fact>
    Public Sub LoginOpensOnlyWhileTheVersionIsNotExpired()
        ' One server and one program run serve three cases in a row. SetRelease changes the answer
        ' before each click on Anmelden, and loginShown is checked after each.
        Using server As New StandIn("update")
            RunProgram(Sub(main)
                           mdlConfig.URL_PhpScript_GetVewVersion = server.Url & "/getnewversion.php"
                           Dim loginShown = Function() main.MdiChildren.Any(Function(f) TypeOf f Is frmLogin AndAlso f.Visible)

                           ' A minversion above the running version marks it expired. The only
                           ' outcome is message boxes, and no login window opens.
                           server.SetRelease("newversion=" & Current.ToString, "minversion=" & Newer.ToString)
                           Messages(Sub() main.miLogin.PerformClick())
                           Assert.False(loginShown())

                           ' A forced update shows the version window first; closed without installing, no login.
                           server.SetRelease("newversion=" & Newer.ToString, "minversion=" & Newer.ToString)
                           ' When newversion and minversion are both Newer, the version window
                           ' comes first. Its skip button names the consequence, and closing it
                           ' without installing still leaves no login.
                           Dim skip As String = Nothing
                           WhileShown(Of frmVersionInfo)(Sub() main.miLogin.PerformClick(), Sub(f) skip = f.tscmdSkipUpdate.Text)
                           Assert.Equal("&Weiter (Anmelden nicht möglich)", skip)
                           Assert.False(loginShown())

                           ' With both entries equal to Current there is nothing to offer, so
                           ' Anmelden opens the login window directly, without any dialog.
                           server.SetRelease("newversion=" & Current.ToString, "minversion=" & Current.ToString)
                           main.miLogin.PerformClick()
                           Assert.True(loginShown())
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ApoSmsSendsOnlyWithTheCompanysRightLogin()
        ' The SMS server accepts only user apotheke with password sms2025 and writes each accepted
        ' message to sms.log under server.Out.
        Using server As New StandIn("sms", extra:="--sms-login apotheke:sms2025")
            RunProgram(Sub(main)
                           Assert.Equal("http://127.0.0.1:8086/send.php", mdlConfig.URL_ApoSMS_Send)
                           mdlConfig.URL_ApoSMS_Send = server.Url & "/send.php"
                           Login(main, "admin", "Chronos2025")
                           Try
                               ' Each call stores the company's SMS login and opens ApoSMS from
                               ' the menu. It then returns every message box the send raises.
                               ' Single requires exactly one ApoSMS window open at that moment.
                               Dim send = Function(password As String) As List(Of String)
                                              ChronosTestDb.Exec("UPDATE firma SET ApoSMS_User='apotheke', ApoSMS_Pwd=@p0 WHERE ID=1", password.Crypt(False, False))
                                              main.miApoSMS.PerformClick()
                                              Dim f = main.MdiChildren.OfType(Of frmApoSMS).Single
                                              f.txtPhonenumber.Text = "+43 664 1234567"
                                              f.txtBody.Text = "Dienstbeginn morgen 7 Uhr & Teamsitzung"
                                              Return Messages(Sub() f.tscmdSend.PerformClick())
                                          End Function
                               ' A wrong password must come back as the provider's error, and
                               ' nothing may reach the log.
                               Assert.Equal({"Fehler: Benutzername oder Passwort falsch."}, send("sms2024"))
                               Assert.False(File.Exists(Path.Combine(server.Out, "sms.log")))

                               ' The number is sent without its spaces. The text keeps the
                               ' ampersand intact, so it must not split the request's parameters.
                               ' The first accepted SMS is number 1.
                               Assert.Equal({"SMS an +436641234567 versendet (Nr. 1)."}, send("sms2025"))
                               Dim sms = File.ReadAllLines(Path.Combine(server.Out, "sms.log")).Single
                               Assert.Contains("""an"": ""+436641234567"", ""text"": ""Dienstbeginn morgen 7 Uhr & Teamsitzung""", sms)
                           Finally
                               ' The Finally resets the company's SMS credentials even when an
                               ' assertion fails, so later tests start without them.
                               ChronosTestDb.Exec("UPDATE firma SET ApoSMS_User='', ApoSMS_Pwd='' WHERE ID=1")
                           End Try
                       End Sub)
        End Using
    End Sub

    ' A monthly sheet whose name holds exactly one employee's name goes to that employee's address.
    <Fact>
    Public Sub DruckmanagerMailsTheMonthlySheetToItsEmployee()
        Dim folder = Path.Combine(Path.GetTempPath(), "monatszettel-" & Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        ' These bytes are not a real PDF; they only have to come back unchanged in the mail. The
        ' 32 bytes encode to 44 Base64 characters, under a mail line's 76, so the check at the end
        ' cannot be split by line wrapping.
        Dim pdf = Text.Encoding.ASCII.GetBytes("%PDF-1.4 Monatszettel Muster Max")
        File.WriteAllBytes(Path.Combine(folder, "Monatszettel Muster Max 2025-03.pdf"), pdf)
        Using smtp As New StandIn("smtp", port:=2526)
            RunProgram(Sub(main)
                           Login(main, "admin", "Chronos2025")
                           ' The file name holds "Muster Max", which matches employee 2. Giving
                           ' him an address makes him the only recipient. The Finally below clears
                           ' the address again.
                           ChronosTestDb.Exec("UPDATE mitarbeiter SET Email='max.muster@musterfirma.example' WHERE ID=2")
                           Try
                               main.miDruckMonatszettel.PerformClick()
                               Dim f = main.MdiChildren.OfType(Of frmPrintmanagerReports).Single
                               f.txtQuellordner.Text = folder
                               Assert.Equal({"Alle Emails wurden erfolgreich versendet."}, Messages(Sub() f.cmdSendMails.PerformClick()))
                           Finally
                               ChronosTestDb.Exec("UPDATE mitarbeiter SET Email='' WHERE ID=2")
                           End Try
                       End Sub)
            ' The SMTP server stores each received message as a file in the mail folder. Single
            ' means the sheet went out exactly once.
            Dim mail = File.ReadAllText(Directory.GetFiles(Path.Combine(smtp.Out, "mail")).Single)
            Assert.Contains("To: max.muster@musterfirma.example", mail)
            Assert.Contains("Subject: Monatszettel Muster Max 2025-03.pdf", mail)
            ' Multiline lets ^ match at every header line, so exactly one attachment part is
            ' counted.
            Assert.Single(Text.RegularExpressions.Regex.Matches(mail, "(?i)^content-disposition: attachment", Text.RegularExpressions.RegexOptions.Multiline))
            Assert.Contains(Convert.ToBase64String(pdf), mail)
        End Using
        ' The temp folder is removed only after a passing run, because this line is not in a
        ' Finally.
        Directory.Delete(folder, True)
    End Sub

#Region "Helpers"

    ''' <summary>Runs action, which shows the window T as a dialog; look sees it once it is shown, then it is closed.</summary>
    Private Shared Sub WhileShown(Of T As Form)(action As Action, look As Action(Of T))
        ' The action shows T modally and blocks until it closes. This WinForms timer still ticks
        ' because the modal loop keeps pumping messages on the UI thread.
        Dim tmr As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 ' The window must be visible and past zero opacity before look
                                 ' reads it. Until then the tick simply waits for the next 100 ms.
                                 Dim f = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible AndAlso x.Opacity > 0)
                                 If f Is Nothing Then Return
                                 ' The timer is stopped before look and Close, so neither can be
                                 ' entered twice by a later tick.
                                 tmr.Stop()
                                 look(f)
                                 ' Closing the window ends the modal loop, which lets action
                                 ' return.
                                 f.Close()
                             End Sub
        tmr.Start()
        Try
            action()
        Finally
            ' The timer is disposed even if action throws. If T never appears, the timer is
            ' disposed unused.
            tmr.Dispose()
        End Try
    End Sub

#End Region

End Class
