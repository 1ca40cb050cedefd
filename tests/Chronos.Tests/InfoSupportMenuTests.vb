Imports System.IO
Imports Xunit

''' <summary>
''' The Support and Info menus and the admin mode, as the administrator of company 1 and as a
''' system administrator of company 1 that the test makes in chronos_test (82001, sysadm22 / System2025).
''' </summary>
<Collection("chronos_test")>
Public Class InfoSupportMenuTests
    ''' <summary>
    ''' The same ID is used for the user row and for every cleanup statement below, so each test
    ''' starts with exactly one such user.
    ''' </summary>
    Private Const SysAdm As Integer = 82001

    Public Sub New()
        ChronosTestDb.Use()
        ' xUnit builds a new instance per test, so this runs before each one. Leftover rows for
        ' the ID are deleted before the insert. The hash is SHA-256 of the password followed by
        ' the decoded salt, stored as base64, and the admin_global row marks the system
        ' administrator.
        ChronosTestDb.Exec("DELETE FROM admin_global WHERE MitarbeiterID=@p0; DELETE FROM usr_settings WHERE MitarbeiterID=@p0; DELETE FROM mitarbeiter WHERE ID=@p0;
            INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, EintrittsDatum, Benutzername, Passwort, PwdSalt, PwdHash)
            VALUES (@p0, 1, 'Admin', 'System', '2024-01-01', 'sysadm22', '-', 'U3lzQWRtaW4=', TO_BASE64(UNHEX(SHA2(CONCAT('System2025', FROM_BASE64('U3lzQWRtaW4=')), 256))));
            INSERT INTO admin_global (MitarbeiterID) VALUES (@p0)", SysAdm)
    End Sub

    <Fact>
    Public Sub FernwartungSaysWhenNoSupportToolIsInstalled()
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       ' Assert.Equal on the array demands this one message and no other.
                       Assert.Equal({"Fernwartung nicht konfiguriert."}, Messages(Sub() Item(main, "miFernwartung").PerformClick()))
                   End Sub)
    End Sub

    ''' <summary>QuickSupport is not there yet: on Ja it is downloaded from the update server and started (here a managed file that mono runs).</summary>
    <Fact>
    Public Sub QuickSupportIsDownloadedAndStarted()
        Using server As New StandIn("update")
            ' The test assembly's own bytes serve as the tool, so the content can be compared byte
            ' for byte after the download.
            Dim tool = File.ReadAllBytes(GetType(InfoSupportMenuTests).Assembly.Location)
            Directory.CreateDirectory(Path.Combine(server.Files, "download"))
            ' The file is placed under download/qs.exe in the served folder, matching the URL set
            ' below.
            File.WriteAllBytes(Path.Combine(server.Files, "download", "qs.exe"), tool)
            RunProgram(Sub(main)
                           Login(main, "admin", "Chronos2025")
                           ' Both paths are set after Login, immediately before the click that
                           ' reads them.
                           mdlConfig.URL_TeamviewerQS = server.Url & "/download/qs.exe"
                           mdlConfig.Local_TeamviewerQS = Path.Combine(server.Folder, "Support", "qs.exe")
                           Assert.Single(Messages(Sub() Item(main, "miFernwartungQS").PerformClick()))
                           ' Equal bytes show that the whole file was written, unchanged, to the
                           ' local path.
                           Assert.Equal(tool, File.ReadAllBytes(mdlConfig.Local_TeamviewerQS))
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub InfoShowsTheEditionOfTheCompanyAndTheEditionsCompared()
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       ' The outer locals carry values out of the dialog callbacks, so the
                       ' assertions run after each dialog is closed.
                       Dim ed = $"Trial (Demo bis {Edition.DemoEndDate:dd.MM.yyyy})", info = "", current = "", paid = ""
                       Answer(Of frmAppInfo)(Sub() Item(main, "miInfo").PerformClick(), Sub(f)
                                                                                          info = f.lblInfo.Text
                                                                                          f.cmdClose.PerformClick()
                                                                                      End Sub)
                       ' The NewLine between the two parts requires the edition and the company
                       ' number to stand on consecutive lines.
                       Assert.Contains($"Edition: {ed}{Environment.NewLine}Betriebs-Nr.: 1", info)
                       Answer(Of frmEditionCompare)(Sub() Item(main, "miEditionsCompare").PerformClick(), Sub(f)
                                                                                                           current = f.lblCurrent.Text
                                                                                                           ' Single fails if the row is missing or doubled. The
                                                                                                           ' cells are joined with |, and a Nothing value gives
                                                                                                           ' an empty part.
                                                                                                           paid = String.Join("|", f.dgEditions.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells(0).Value.ToString = "Bezahlte Pausen").Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))
                                                                                                           f.cmdClose.PerformClick()
                                                                                                       End Sub)
                       Assert.Equal("Ihre Edition: " & ed, current)
                       ' The name, an empty second column, and ticks in the third and fourth.
                       Assert.Equal("Bezahlte Pausen||✔|✔", paid)
                   End Sub)
    End Sub

    ''' <summary>The bar lists the program's last actions (as My.Application's start joins the log to it), newest first.</summary>
    <Fact>
    Public Sub AktionsleisteShowsAndHidesTheLastActions()
        RunProgram(Sub(main)
                       ' The handler is attached by hand and removed in Finally, so the log does
                       ' not keep calling this window after the test.
                       AddHandler Base.Zensavan.LineWritten, AddressOf main.Zensavan_LineWritten
                       Try
                           ' Only the change is checked, whatever the bar's starting visibility:
                           ' one click toggles it and a second restores it.
                           Dim shown = main.ssDebug.Visible
                           Item(main, "miAktionen").PerformClick()
                           Assert.NotEqual(shown, main.ssDebug.Visible)
                           Login(main, "admin", "Chronos2025")
                           ' Lets queued UI work run before the bar's entries are read.
                           Application.DoEvents()
                           ' The login's own SetLastLogin step must appear among the entries.
                           Assert.Contains(main.tscbDbg.Items.Cast(Of String), Function(s) s.Contains("SetLastLogin"))
                           Item(main, "miAktionen").PerformClick()
                           Assert.Equal(shown, main.ssDebug.Visible)
                       Finally
                           RemoveHandler Base.Zensavan.LineWritten, AddressOf main.Zensavan_LineWritten
                       End Try
                   End Sub)
    End Sub

    ''' <summary>A wrong password leaves the administrator as he was; a system administrator gets the admin panel.</summary>
    <Fact>
    Public Sub AdminModeRefusesAWrongPasswordAndOpensThePanelForTheSystemAdministrator()
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Answer(Of frmPasswordInput)(Sub() Item(main, "miPromoteSysAdm").PerformClick(), Sub(d)
                                                                                                       ' The admin's own login password is typed; it does
                                                                                                       ' not grant admin mode, so GodMode stays off and no
                                                                                                       ' panel opens.
                                                                                                       d.txtPWD.Text = "Chronos2025"
                                                                                                       d.cmdOK.PerformClick()
                                                                                                   End Sub)
                       Assert.False(GUI.mdlnterface.GodMode)
                       Assert.Empty(main.MdiChildren.OfType(Of frmAdminPanel))
                       ' Logging off shows a question, so it runs inside Messages.
                       Messages(Sub() Item(main, "miLogoff").PerformClick())
                       ' An empty list means the system administrator logged in without any
                       ' message.
                       Assert.Empty(Login(main, "sysadm22", "System2025"))
                       ' (no password asked: were it asked, it is left with Abbrechen)
                       Answer(Of frmPasswordInput)(Sub() Item(main, "miPromoteSysAdm").PerformClick(), Sub(d) d.cmdCancel.PerformClick())
                       ' Exactly one panel must be open after the click.
                       Assert.Single(main.MdiChildren.OfType(Of frmAdminPanel))
                   End Sub)
    End Sub

End Class
