Imports Xunit

''' <summary>
''' The windows of the Verwaltung and Administration menus, each through its own save button against
''' chronos_test; companies 960-963 are made for them as the admin panel makes new companies
''' (sf_NeueFirma: demo contract for one month).
''' </summary>
<Collection("chronos_test")>
Public Class AdminWindowsTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so this constructor runs before
    ''' every test. It passes sf_NeueFirma the group name, the ID, the short code "T" &amp; id and
    ''' the name "Testbetrieb " &amp; id for each of the four companies.
    ''' </summary>
    Public Sub New()
        ChronosTestDb.Use()
        For Each id In {960, 961, 962, 963}
            ChronosTestDb.Exec("SELECT sf_NeueFirma('Testgruppe Admin', @p0, @p1, @p2)", id, "T" & id, "Testbetrieb " & id)
        Next
        ' Sets one licence state for all four companies before each test: contract type 1, a demo
        ' end one month ahead and the iCal module off. Without this, a test that ends a demo or
        ' ticks iCal would change what the next test sees.
        ChronosTestDb.Exec("UPDATE firma_adinfo SET ContractType=1, DemoEndDate=CURDATE() + INTERVAL 1 MONTH, mod_iCal=0 WHERE ID BETWEEN 960 AND 963")
        ChronosTestDb.Exec("UPDATE firma SET Edition=0, IsLockedOut=0 WHERE ID BETWEEN 960 AND 963")
        ' Earlier fee groups and templates of 960 get Geloschen=2, so only rows this test writes
        ' have Geloschen=0. The counts of active rows below can then expect exactly 0 or 1.
        ChronosTestDb.Exec("UPDATE kvitems SET Geloschen=2 WHERE FirmaID=960; UPDATE nachtdienst_taxgruppen SET Geloschen=2 WHERE FirmaID=960")
        ' Global session state is reset before every test. Tests that log on or switch company set
        ' it back in their Finally blocks.
        GUI.mdlnterface.MDIParent = Nothing
        CurrentUser.IsLoggedOn = False
        CurrentUser.UserID = 1
        CurrentUser.CompanyID = 1
    End Sub

    <Fact>
    Public Sub KVSettingsSavesANewTemplateAndDeletesIt()
        ' CompanyId is set in the initializer, before Show. That way the form's Load, which runs
        ' on the first Show, already works on company 960.
        Using f As New frmKVSettings With {.CompanyId = 960}
            f.Show()
            Click(f, "tscmdNew")
            Dim params = Ctl(Of DataGridView)(f, "dgParams")
            ' Single throws if no row, or more than one row, has the parameter name as its Tag. A
            ' renamed or duplicated parameter therefore fails here, not at the assert. Column 1
            ' holds the value.
            Dim setParam = Sub(name As String, value As String) params.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Tag.ToString = name).Cells(1).Value = value
            setParam("Bezeichnung", "Testvorlage KV")
            setParam("NAZ_Beginn", "07:30")
            setParam("NAZ_w", "40")
            Click(f, "tscmdSave")
            ' The TIME column prints as "07:30:00" and ROUND turns 40.0 into 40, so a correct save
            ' gives "07:30:00 40".
            Assert.Equal("07:30:00 40", ChronosTestDb.Exec("SELECT CONCAT(NAZ_Beginn, ' ', ROUND(NAZ_w)) FROM kvitems WHERE FirmaID=960 AND Bezeichnung='Testvorlage KV' AND Geloschen=0"))

            ' Löschen, Speichern: the template is gone.
            Dim list = Ctl(Of ListBox)(f, "lbKV")
            ' FindIndex gives -1 if the template is not in the list. The selection is then
            ' cleared, nothing is deleted, and the count below stays 1.
            list.SelectedIndex = list.Items.Cast(Of DataRowView).ToList.FindIndex(Function(v) v("Bezeichnung").ToString = "Testvorlage KV")
            Click(f, "tscmdLoeschen")
            Click(f, "tscmdSave")
            ' Zero means the template was deleted, because the constructor already hid every older
            ' row of 960.
            Assert.Equal(0L, ChronosTestDb.Exec("SELECT COUNT(*) FROM kvitems WHERE FirmaID=960 AND Geloschen=0"))
        End Using
    End Sub

    <Fact>
    Public Sub FeeGroupIsSavedAndDeleted()
        Using f As New frmFeeGroups With {.CompanyId = 960}
            f.Show()
            Dim grid = Ctl(Of DataGridView)(f, "dgFeeGroups")
            ' The values fill the bound table's columns in order, with 0 in the first column, and
            ' the row counts as new until Save.
            DirectCast(grid.DataSource, DataTable).Rows.Add(0, "NZ", "Nachtzuschlag")
            Click(f, "tscmdSave")
            ' GROUP_CONCAT joins rows with commas, so any second active row would break the exact
            ' match.
            Assert.Equal("NZ Nachtzuschlag", ChronosTestDb.Exec("SELECT GROUP_CONCAT(CONCAT(Kurz, ' ', Name)) FROM nachtdienst_taxgruppen WHERE FirmaID=960 AND Geloschen=0"))

            ' Only this row is active for 960, so row 0 is the one Löschen removes.
            grid.CurrentCell = grid.Rows(0).Cells(2)
            Click(f, "tscmdLoeschen")
            Click(f, "tscmdSave")
            Assert.Equal(0L, ChronosTestDb.Exec("SELECT COUNT(*) FROM nachtdienst_taxgruppen WHERE FirmaID=960 AND Geloschen=0"))
        End Using
    End Sub

    ''' <summary>
    ''' Verwaltung › Einstellungen, tab Optionen: the company's options in a property grid, saved to
    ''' firma_settings with Speichern; the jobs they switch on are in the menu.
    ''' </summary>
    <Fact>
    Public Sub FirmaOptionsAreSavedAndShowTheirMenus()
        ' The firma_settings keys, in the same order as options, so FIELD can order the stored
        ' values to match.
        Dim keys = {"General\ActivateDepartments", "General\ActivateResponsibilities", "BezahltePause\Aktiv", "General\ErfassungsArt"}
        ' CObj on the first tuple makes the element type (String, Object). That lets the later
        ' Booleans and the enum share the array.
        Dim options = {("ActivateDepartments", CObj(True)), ("ActivateResponsibilities", True), ("BezahltePauseAktiv", True), ("ErfassungsArt", TimeWalker.ErfassungsArt.Echtzeit)}
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Item(main, "miFirma").PerformClick()
                       Dim f = main.MdiChildren.OfType(Of frmFirma).Single
                       Dim grid = Ctl(Of PropertyGrid)(f, "pgOptionen")
                       ' The values are read and written through TypeDescriptor, the same property
                       ' descriptors the PropertyGrid edits.
                       Dim props = ComponentModel.TypeDescriptor.GetProperties(grid.SelectedObject)
                       Dim old = options.Select(Function(o) props(o.Item1).GetValue(grid.SelectedObject)).ToList
                       Try
                           For Each o In options : props(o.Item1).SetValue(grid.SelectedObject, o.Item2) : Next
                           Click(f, "tscmdSave")
                           ' FIELD sorts by the position in the key list, so the result follows
                           ' keys. The enum value is expected to be stored as 2.
                           Assert.Equal("True,True,True,2", ChronosTestDb.Exec("SELECT GROUP_CONCAT(Value ORDER BY FIELD(`Key`, @p0, @p1, @p2, @p3)) FROM firma_settings WHERE FirmaID=1 AND `Key` IN (@p0, @p1, @p2, @p3)", keys))
                           ' Available is checked, not Visible. Visible is False for an item whose
                           ' menu is not open, while Available shows whether the item itself is
                           ' switched on.
                           Assert.All({"miAbteilungen", "miResponsibilities", "miBezahltePausen", "miTimeimport"}, Sub(n) Assert.True(Item(main, n).Available, n))
                       Finally
                           ' Company 1's options are shared by every test, so the old values are
                           ' written back and saved even when an assert fails.
                           For i = 0 To options.Length - 1 : props(options(i).Item1).SetValue(grid.SelectedObject, old(i)) : Next
                           Click(f, "tscmdSave")
                       End Try
                   End Sub)
    End Sub

    ''' <summary>Verwaltung › Berechtigungen: the rights tree has its categories; a ticked category gives the group its rights.</summary>
    <Fact>
    Public Sub RightsTreeShowsCategoriesAndSavesATickedRight()
        ' 960 gets exactly one group, so the join below sees only the rights of that group.
        ChronosTestDb.Exec("DELETE FROM usradm_groups WHERE FirmaID=960; INSERT INTO usradm_groups (FirmaID, Name) VALUES (960, 'Leitung')")
        Using f As New frmManagementRights With {.CompanyId = 960}
            f.Show()
            ' Single throws if the window has more than one tree.
            Dim tree = Descendants(f).OfType(Of TreeView).Single
            tree.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Abwesenheiten").Checked = True
            Click(f, "tscmdSave")
        End Using
        ' Ticking the one category must give the group exactly right IDs 1, 2 and 3, sorted.
        Assert.Equal("1,2,3", ChronosTestDb.Exec("SELECT GROUP_CONCAT(r.UsrAdm_RightsID ORDER BY r.UsrAdm_RightsID) FROM usradm_groups_rights r JOIN usradm_groups g ON g.ID=r.UsrAdm_GroupsID WHERE g.FirmaID=960"))
    End Sub

    ''' <summary>
    ''' Löschen and Speichern in Abteilungen, Zuständigkeiten and Berechtigungen delete the selected
    ''' record; B is the last row but one (the departments' grid has its empty row for new entries).
    ''' </summary>
    <Fact>
    Public Sub DeletedDepartmentResponsibilityAndRightsGroupAreGone()
        ' Each table gets a "B" row to delete, with "A" and, except in abteilung, "C" as rows that
        ' must stay.
        ChronosTestDb.Exec("DELETE FROM abteilung WHERE FirmaID=960; DELETE FROM responsibility WHERE FirmaID=960; DELETE FROM usradm_groups WHERE FirmaID=960;
            INSERT INTO abteilung (FirmaID, Name) VALUES (960, 'A'), (960, 'B'); INSERT INTO responsibility (FirmaID, Name) VALUES (960, 'A'), (960, 'B'), (960, 'C');
            INSERT INTO usradm_groups (FirmaID, Name) VALUES (960, 'A'), (960, 'B'), (960, 'C')")
        ' Each tuple holds the window, its grid, the table clause and the expected names. The
        ' clause ends with WHERE or AND, so "FirmaID=960" can be appended. usradm_groups has no
        ' Geloschen filter, so B must be removed from that table outright.
        Dim windows As (ATFormEx, String, String, String)() = {(New frmAbteilung, "dgAbteilung", "abteilung WHERE Geloschen=0 AND", "A"),
            (New frmResponsibilities, "dgResponsibilities", "responsibility WHERE Geloschen=0 AND", "A,C"), (New frmManagementRights, "dgGroups", "usradm_groups WHERE", "A,C")}
        For Each w In windows
            Using f = w.Item1
                f.CompanyId = 960
                f.Show()
                Dim grid = Ctl(Of DataGridView)(f, w.Item2)
                ' "B".Equals(value) is used because the empty new-entry row holds no value in
                ' cName. Calling Equals on that value would throw.
                grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) "B".Equals(r.Cells("cName").Value)).Cells("cName")
                Click(f, "tscmdLoeschen")
                ' An empty list means Save showed no message box at all, warning or error.
                Assert.Empty(Messages(Sub() Click(f, "tscmdSave")))
            End Using
            ' The check runs after the form is disposed, so it reads only what Save committed.
            Assert.Equal(w.Item4, ChronosTestDb.Exec($"SELECT GROUP_CONCAT(Name ORDER BY Name) FROM {w.Item3} FirmaID=960"))
        Next
    End Sub

    ' Three groups from Monday 01.07.2024, one day each, own group 2: every third day from 02.07.
    ' (and 29.06. before the start); 04.07. added by hand.
    <Fact>
    Public Sub NachtdienstSchemeAndManualDaysAreSavedAndGiveTheNightDutyDays()
        Using f As New frmNachtdienst(961)
            f.Show()
            ' Scheme makes the dates follow the group cycle set below, with the manual day added
            ' on top.
            Ctl(Of ComboBox)(f, "cbType").SelectedValue = CInt(NachtdienstType.Scheme)
            Ctl(Of DateTimePicker)(f, "dtpBeginn").Value = #7/1/2024#
            Ctl(Of NumericUpDown)(f, "nudMaxGrp").Value = 3
            Ctl(Of NumericUpDown)(f, "nudMyGrp").Value = 2
            Ctl(Of NumericUpDown)(f, "nudAmountDays").Value = 1
            Ctl(Of DateTimePicker)(f, "dtpManuell").Value = #7/4/2024#
            Click(f, "cmdAddManuell")
            Click(f, "tscmdSave")
        End Using

        Using saved As New frmNachtdienst(961)
            ' A fresh form reads the saved data, so the result checks what was stored. With 3
            ' groups of one day each, the start day is group 1 and group 2 falls on offsets +1, +4
            ' and +7, and also on -2. Adding the manual day at +3 gives five dates in the 11-day
            ' range from -2 to +8.
            Dim days = Enumerable.Range(-2, 11).Select(Function(i) #7/1/2024#.AddDays(i)).Where(AddressOf saved.IsNachtdienst).Select(Function(d) d.ToString("dd.MM"))
            Assert.Equal({"29.06", "02.07", "04.07", "05.07", "08.07"}, days)
        End Using
    End Sub

    <Fact>
    Public Sub FirmaSavesMasterDataAndWorkweek()
        ' Company 962 is used only here, so its workweek row comes only from this save.
        Using f As New frmFirma With {.CompanyId = 962}
            f.Show()
            Ctl(Of TextBox)(f, "txtTelefon").Text = "01 234 56"
            Ctl(Of TextBox)(f, "txtApoSMS_User").Text = "sms962"
            Ctl(Of CheckBox)(f, "ckWorkweek").Checked = True
            Ctl(Of DateTimePicker)(f, "dtpWorkweekBeginn").Value = #1/1/2024#
            Ctl(Of NumericUpDown)(f, "nudWorkweekRythmus").Value = 3
            Click(f, "tscmdSave")
        End Using

        ' The first field is the name set by the constructor. The others come from this save: the
        ' checked box is stored as 1, the start date as a DATE, and the rhythm as 3. The JOIN
        ' needs a workweek row for 962.
        Assert.Equal("Testbetrieb 962|01 234 56|sms962|1|2024-01-01|3", ChronosTestDb.Exec(
            "SELECT CONCAT_WS('|', f.Name, f.Telefon, f.ApoSMS_User, w.IsAktiv, w.Beginn, w.Rythmus) FROM firma f JOIN workweek w ON w.FirmaID=f.ID WHERE f.ID=962"))
    End Sub

    ''' <summary>
    ''' What the panel writes is what Edition checks: a contract with an edition and a module, then a
    ''' demo whose end has passed.
    ''' </summary>
    <Fact>
    Public Sub AdminPanelWritesLicenceDataThatEditionLoads()
        ' The connection's company is shared by everything, so the Finally sets it back to 1 and
        ' reloads Edition.
        Base.Database.ConnStr.ConnStr.CompanyID = 963
        Try
            Using f As New frmAdminPanel
                f.Show()
                Dim grid = Ctl(Of DataGridView)(f, "dgFirmen")
                Dim edit = Sub(change As Action)
                               ' Each edit selects 963's row, applies the change and saves. The
                               ' Edition checks after an edit call no Load of their own.
                               grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells(0).Value) = 963).Cells(1)
                               change()
                               Click(f, "cmdSave")
                           End Sub

                ' A new company is a demo without licence flags.
                Edition.Load()
                ' This comes from the constructor's state: contract type 1 with an end date in the
                ' future.
                Assert.True(Edition.IsDemo)

                edit(Sub()
                         Ctl(Of ComboBox)(f, "cbEdition").SelectedValue = CInt(SoftwareEdition.Professional)
                         Ctl(Of ComboBox)(f, "cbContractType").SelectedValue = CInt(frmAdminPanel.enContractType.Vertrag)
                         Ctl(Of CheckBox)(f, "ckiCal").Checked = True
                     End Sub)
                Assert.Equal(SoftwareEdition.Professional, Edition.Current)
                Assert.False(Edition.IsDemo)
                Assert.True(Edition.CheckSilent(SoftwareEdition.Professional))
                ' Professional is checked from both sides: the own edition passes and Enterprise
                ' is refused.
                Assert.False(Edition.CheckSilent(SoftwareEdition.Enterprise))
                ' The constructor set mod_iCal to 0, so 1 can only come from the ticked ckiCal.
                Assert.Equal(1, ChronosTestDb.Exec("SELECT mod_iCal FROM firma_adinfo WHERE ID=963"))

                edit(Sub()
                         Ctl(Of ComboBox)(f, "cbContractType").SelectedValue = CInt(frmAdminPanel.enContractType.Demo)
                         Dim demoEnd = Ctl(Of DateTimePicker)(f, "dtpDemoEndDate")
                         ' The date is saved only when the picker's check box is ticked. Yesterday
                         ' means the demo has ended.
                         demoEnd.Checked = True
                         demoEnd.Value = Now.Date.AddDays(-1)
                     End Sub)
                Assert.True(Edition.IsDemoOutDated)
            End Using
        Finally
            Base.Database.ConnStr.ConnStr.CompanyID = 1
            Edition.Load()
        End Try
    End Sub

    ''' <summary>The administrator of company 1 is made administrator of 960 and 963; 963's demo has ended.</summary>
    <Fact>
    Public Sub FirmaWechselnSwitchesToAnAdministeredCompanyButNotToAnExpiredDemo()
        ' INSERT IGNORE skips rows that would break a unique key, so repeated runs do not fail.
        ChronosTestDb.Exec("INSERT IGNORE INTO admin (AdminFirmaID, MitarbeiterID) VALUES (960, 1), (963, 1)")
        ' This overrides the constructor's future end date for 963 only. 960 stays a running demo.
        ChronosTestDb.Exec("UPDATE firma_adinfo SET DemoEndDate=CURDATE() - INTERVAL 1 DAY WHERE ID=963")
        ' The window is used as by a logged-on user. The Finally sets the flag back for the next
        ' tests.
        CurrentUser.IsLoggedOn = True
        Try
            Using f As New frmFirmaWechseln
                f.Show()
                Dim grid = Ctl(Of DataGridView)(f, "dgFirmen")
                Dim pick = Sub(id As Integer)
                               ' Column 0 holds the company ID, and column 2 is the cell made
                               ' current before the switch.
                               grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells(0).Value) = id).Cells(2)
                               Click(f, "cmdWechseln")
                           End Sub
                ' The refused switch shows exactly this one message and leaves the company at 1.
                Assert.Equal({"Der Testzeitraum dieses Betriebs ist abgelaufen."}, Messages(Sub() pick(963)))
                Assert.Equal(1, CurrentUser.CompanyID)

                pick(960)
                Assert.Equal(960, CurrentUser.CompanyID)
                Assert.Equal("Testbetrieb 960", CurrentUser.CompanyName)
                Assert.True(CurrentUser.IsAdminNow)
                ' 960 still has the constructor's demo that ends in a month.
                Assert.True(Edition.IsDemo)
            End Using
        Finally
            CurrentUser.IsLoggedOn = False
            CurrentUser.CompanyID = 1
            Edition.Load()
        End Try
    End Sub

    ''' <summary>Programm › Betrieb wechseln, modal over the main window, closes the old company's open windows.</summary>
    <Fact>
    Public Sub BetriebWechselnFromTheMenuClosesTheOpenWindows()
        ChronosTestDb.Exec("INSERT IGNORE INTO admin (AdminFirmaID, MitarbeiterID) VALUES (960, 1)")
        Try
            RunProgram(Sub(main)
                           Login(main, "admin", "Chronos2025")
                           Item(main, "miMember").PerformClick()
                           Assert.NotEmpty(main.MdiChildren)
                           ' The menu item shows frmFirmaWechseln modally, so PerformClick does
                           ' not return until the dialog closes. The timer's Tick runs inside the
                           ' modal loop and operates the dialog from there.
                           Dim tmr As New System.Windows.Forms.Timer With {.Interval = 50}
                           AddHandler tmr.Tick, Sub()
                                                    Dim f = Application.OpenForms.OfType(Of frmFirmaWechseln).FirstOrDefault(Function(x) x.Visible)
                                                    ' Returning waits for the next tick until the dialog
                                                    ' is visible and 960's row is loaded.
                                                    If f Is Nothing Then Return
                                                    Dim row = Ctl(Of DataGridView)(f, "dgFirmen").Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CInt(r.Cells(0).Value) = 960)
                                                    If row Is Nothing Then Return
                                                    ' The timer is stopped before the click so no second
                                                    ' Tick runs while the click pumps messages.
                                                    tmr.Stop()
                                                    row.DataGridView.CurrentCell = row.Cells(2)
                                                    Click(f, "cmdWechseln")
                                                    ' If the switch did not end the dialog with OK, the
                                                    ' dialog is closed anyway. The modal call returns,
                                                    ' and the asserts below fail instead of the test
                                                    ' hanging.
                                                    If f.DialogResult <> DialogResult.OK Then f.Close()
                                                End Sub
                           tmr.Start()
                           Assert.Empty(Messages(Sub() Item(main, "miFirmaWechseln").PerformClick()))
                           tmr.Dispose()
                           Assert.Equal(960, CurrentUser.CompanyID)
                           ' Switching closed the employee window opened before.
                           Assert.Empty(main.MdiChildren)
                       End Sub)
        Finally
            CurrentUser.IsLoggedOn = False
            CurrentUser.CompanyID = 1
            Edition.Load()
        End Try
    End Sub

    <Fact>
    Public Sub AdminSettingsWritesTheSettingsFile()
        ' Save overwrites the settings file, so its text is kept and written back in Finally.
        Dim shipped = IO.File.ReadAllText(mdlConfig.IniPath)
        Try
            mdlConfig.LoadIni()
            Using f As New frmAdminSettings
                f.Show()
                Ctl(Of TextBox)(f, "txtDB").Text = "chronos_andere"
                Ctl(Of NumericUpDown)(f, "nudCompanyID").Value = 7
                Assert.Equal({"Die Servereinstellungen wurden gespeichert."}, Messages(Sub() Click(f, "cmdSave")))
            End Using
            ' DB and Pwd are cleared so the values after LoadIni can only come from the file.
            Base.Database.ConnStr.ConnStr.DB = ""
            Base.Database.ConnStr.ConnStr.Pwd = ""
            mdlConfig.LoadIni()
            Assert.Equal("chronos_andere", Base.Database.ConnStr.ConnStr.DB)
            ' The company ID from the file is read through Database.CompanyID.
            Assert.Equal(7, Base.Database.Database.CompanyID)
            ' An empty password box keeps the password.
            Assert.Equal("chronos", Base.Database.ConnStr.ConnStr.Pwd)
        Finally
            ' The file, the test database and company 1 are restored even if an assert failed.
            IO.File.WriteAllText(mdlConfig.IniPath, shipped)
            ChronosTestDb.Use()
            Base.Database.ConnStr.ConnStr.CompanyID = 1
        End Try
    End Sub

#Region "Helpers"

    ''' <summary>A control or tool strip item of the window, by its designer name.</summary>
    Private Shared Function Ctl(Of T)(f As Form, name As String) As T
        ' VB exposes WithEvents controls as properties, Friend ones as non-public. If the name is
        ' wrong, GetProperty returns Nothing and GetValue throws.
        Return CType(f.GetType().GetProperty(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(f), T)
    End Function

    Private Shared Sub Click(f As Form, name As String)
        Dim c = Ctl(Of Object)(f, name)
        ' Anything that is not a ToolStripItem is cast to Button, so any other control type throws
        ' InvalidCastException.
        If TypeOf c Is ToolStripItem Then DirectCast(c, ToolStripItem).PerformClick() Else DirectCast(c, Button).PerformClick()
    End Sub

    ''' <summary>The texts of the message boxes shown while action runs; each is closed.</summary>
    Private Shared Function Messages(action As Action) As List(Of String)
        Dim texts As New List(Of String)
        ' Each message form is read and closed as it appears, so a modal box does not block the
        ' action. The texts are kept in the order the boxes were shown.
        Answer(Of Base.frmMsgForm)(action, Sub(m)
                                              texts.Add(m.Controls.Find("lblText", True).Single.Text)
                                              m.Close()
                                          End Sub)
        Return texts
    End Function

#End Region

End Class
