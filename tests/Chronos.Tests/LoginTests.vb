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
                       Assert.False(CurrentUser.IsLoggedOn)
                       Assert.Contains(main.MdiChildren, Function(f) TypeOf f Is frmLogin)
                   End Sub)
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' The start of My.Application against the test database (settings file, connection, edition,
    ''' main window), then test. The settings file, which the login's driver switch rewrites, is put back.
    ''' </summary>
    Private Shared Sub RunProgram(test As Action(Of frmMain))
        Dim shipped = IO.File.ReadAllText(mdlConfig.IniPath)
        Assert.True(mdlConfig.LoadIni())
        Base.Database.ConnStr.ConnStr.DB = "chronos_test"
        Base.Database.Database.Connection = Base.Database.Database.CreateNewConnection()
        Edition.Load()
        CurrentUser.IsLoggedOn = False
        Dim main As New frmMain
        GUI.mdlnterface.MDIParent = main
        Try
            main.Show()
            GUI.mdlnterface.RefreshInterface()
            test(main)
        Finally
            main.Dispose()
            IO.File.WriteAllText(mdlConfig.IniPath, shipped)
        End Try
    End Sub

    ''' <summary>Types name and password into the login window and clicks Anmelden; returns the message texts.</summary>
    Private Shared Function Login(main As frmMain, user As String, password As String) As List(Of String)
        Dim f = main.OpenMDIChild_Once(New frmLogin)
        f.Controls.Find("txtUsername", True).Single.Text = user
        f.Controls.Find("txtPassword", True).Single.Text = password
        Return Messages(Sub() f.Controls.Find("cmdLogin", True).OfType(Of Button).Single.PerformClick())
    End Function

    ''' <summary>The texts of the message boxes shown while action runs; each is answered with Ja, OK or Weiter.</summary>
    Private Shared Function Messages(action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim tmr As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each f In Application.OpenForms.OfType(Of Base.frmMsgForm)().Where(Function(x) x.Visible).ToList
                                     texts.Add(f.Controls.Find("lblText", True).Single.Text)
                                     Descendants(f).OfType(Of Button).First(Function(b) b.Visible AndAlso {"Ja", "OK", "Weiter"}.Contains(b.Text)).PerformClick()
                                 Next
                             End Sub
        tmr.Start()
        Try
            action()
        Finally
            tmr.Dispose()
        End Try
        Return texts
    End Function

    Private Shared Function Descendants(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    ''' <summary>A menu or status bar item of the main window, by its name.</summary>
    Private Shared Function Item(main As Form, name As String) As ToolStripItem
        Return Descendants(main).OfType(Of ToolStrip).SelectMany(Function(ts) WithSubItems(ts.Items)).First(Function(i) i.Name = name)
    End Function

    Private Shared Function WithSubItems(items As ToolStripItemCollection) As IEnumerable(Of ToolStripItem)
        Return items.Cast(Of ToolStripItem).SelectMany(Function(i) {i}.Concat(If(TypeOf i Is ToolStripDropDownItem, WithSubItems(DirectCast(i, ToolStripDropDownItem).DropDownItems), {})))
    End Function

#End Region

End Class
