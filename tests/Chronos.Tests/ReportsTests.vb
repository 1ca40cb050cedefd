Imports System.Reflection
Imports Xunit

''' <summary>
''' The reports under Auswertungen, each opened from its menu item after the administrator's login
''' (company 1) and refreshed with Aktualisieren, on rows made here for two employees of company 1
''' who entered on 01.04.2022: Anna Zander (85001, Monday to Friday 20 hours a week up to 31.03.2023,
''' then 40 hours) and Bernd Zeller (85002, no rota).
''' </summary>
<Collection("chronos_test")>
Public Class ReportsTests
    ''' <summary>
    ''' Employee IDs for every row these tests make and remove. The constructor deletes all data
    ''' under these IDs, so they must not belong to any other data in chronos_test.
    ''' </summary>
    Private Const Anna As Integer = 85001
    Private Const Bernd As Integer = 85002

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this reset runs before every Fact. Rows left
    ''' by an earlier or failed run are cleared first, then the two employees and Anna's rotas are
    ''' made again.
    ''' </summary>
    Public Sub New()
        ChronosTestDb.Use()
        ' turnustag has no MitarbeiterID, so its rows are reached through their turnus and removed
        ' before the turnus rows they point to.
        ChronosTestDb.Exec("DELETE tt FROM turnustag tt JOIN turnus t ON t.ID=tt.TurnusID WHERE t.MitarbeiterID IN (@p0, @p1)", Anna, Bernd)
        For Each t In {"turnus", "abwkonten", "istzeiten", "nachtdienst_dienste", "nachtdienst_taxgr_ma", "usr_flags_date"}
            ChronosTestDb.Exec("DELETE FROM " & t & " WHERE MitarbeiterID IN (@p0, @p1)", Anna, Bernd)
        Next
        ChronosTestDb.Exec("DELETE FROM nachtdienst_taxgruppen WHERE FirmaID=1 AND Kurz='T85'")
        ' The employees go last, after every table that refers to them by MitarbeiterID.
        ChronosTestDb.Exec("DELETE FROM mitarbeiter WHERE ID IN (@p0, @p1)", Anna, Bernd)
        ChronosTestDb.Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, FunktionID, EintrittsDatum) VALUES (@p0, 1, 'Zander', 'Anna', 2, '2022-04-01'), (@p1, 1, 'Zeller', 'Bernd', 1, '2022-04-01')", Anna, Bernd)
        ChronosTestDb.Exec("INSERT INTO turnus (MitarbeiterID, Beginn, Ende, Wochenstunden) VALUES (@p0, '2022-04-01', '2023-03-31', 20), (@p0, '2023-04-01', NULL, 40)", Anna)
        ' Makes one day row for each seq value 1 to 5 for each of Anna's two rotas.
        ' SollArbeitszeit is Wochenstunden / 5, so 20 / 5 = 4 and 40 / 5 = 8. Ende is 28800 s
        ' (08:00) plus Wochenstunden * 720 s: 20 * 720 = 14400 s gives 12:00, and 40 * 720 = 28800
        ' s gives 16:00.
        ChronosTestDb.Exec("INSERT INTO turnustag (TurnusID, Tag, SollArbeitszeit, Beginn, Ende, TaetigkeitID) SELECT t.ID, s.seq, t.Wochenstunden / 5, '08:00', SEC_TO_TIME(28800 + t.Wochenstunden * 720), 1 FROM turnus t JOIN seq_1_to_5 s WHERE t.MitarbeiterID=@p0", Anna)
    End Sub

    ''' <summary>Logs in as administrator, opens the report from its menu item and hands it to test once it has loaded.</summary>
    Private Shared Sub Report(Of T As Form)(menuItem As String, test As Action(Of T))
        ' The messages Login collects are ignored here. Any message box shown during login is
        ' still answered, so the login never blocks.
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Item(main, menuItem).PerformClick()
                       ' Single requires the click to have opened exactly one window of type T.
                       ' DoEvents then lets queued window messages run before the test touches it.
                       Dim f = main.MdiChildren.OfType(Of T).Single
                       Application.DoEvents()
                       test(f)
                   End Sub)
    End Sub

    ''' <summary>The shown texts of the given columns, one line per row of the two employees.</summary>
    Private Shared Function Shown(dg As DataGridView, ParamArray cols() As Object) As String()
        ' Only rows with a cell containing Zander or Zeller are kept, so other employees in
        ' chronos_test do not change the result. Columns may be given by index or by name, and
        ' FormattedValue yields the text as shown, such as 12,00. An empty cell adds a trailing
        ' space.
        Return dg.Rows.Cast(Of DataGridViewRow).
            Where(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) {"Zander", "Zeller"}.Any(Function(n) Convert.ToString(c.Value).Contains(n)))).
            Select(Function(r) String.Join(" ", cols.Select(Function(c) r.Cells(c).FormattedValue))).ToArray
    End Function

    <Fact>
    Public Sub AbwesenheitskontenShowsTheYearsAccountsLessTheAbsences()
        ' The 99 on 10.05.2022 lies outside the chosen year 2023. The 4 hours on 11.05.2023 and
        ' the 2 hours on 01.06.2023 carry GrundID 2 and 4.
        ChronosTestDb.Exec("INSERT INTO abwkonten (MitarbeiterID, GrundID, Tagesdatum, Wert, AbwKommentarID) VALUES (@p0, 2, '2023-05-10', 16, 100), (@p0, 2, '2022-05-10', 99, 100)", Anna)
        ChronosTestDb.Exec("INSERT INTO istzeiten (MitarbeiterID, IstZeit, Beginn, Ende, GrundID) VALUES (@p0, 4, '2023-05-11 08:00', '2023-05-11 12:00', 2), (@p0, 2, '2023-06-01 08:00', '2023-06-01 10:00', 4)", Anna)
        Report(Of frmAbwesenheitskontenliste)("miAbwesenheitskontenliste",
            Sub(f)
                f.tsdpMonth.Selector.SelectedDate = #1/1/2023#
                f.tscmdRefresh.PerformClick()
                ' The expected 12,00 is the 16 of the 2023 account less the 4 hours of the GrundID
                ' 2 time entry. The -2,00 matches the 2 hours of the GrundID 4 entry. Bernd has no
                ' rows and shows zeros.
                Assert.Equal({"Zander Anna 12,00 -2,00", "Zeller Bernd 0,00 0,00"}, Shown(f.dgDaten, 1, 2, "K", "A"))
                ' No exit date: the column stays empty.
                Assert.Equal({"Zander 01.04.2022 ", "Zeller 01.04.2022 "}, Shown(f.dgDaten, 1, 3, 4))
            End Sub)
    End Sub

    <Fact>
    Public Sub AbwesenheitskontenShowsTheAccountsOfAnArchivedEmployee()
        ' Both statements go in one Exec, and @p0 is Bernd in each.
        ChronosTestDb.Exec("UPDATE mitarbeiter SET Geloschen=1 WHERE ID=@p0; INSERT INTO abwkonten (MitarbeiterID, GrundID, Tagesdatum, Wert, AbwKommentarID) VALUES (@p0, 2, '2023-05-10', 8, 100)", Bernd)
        Report(Of frmAbwesenheitskontenliste)("miAbwesenheitskontenliste",
            Sub(f)
                f.tsdpMonth.Selector.SelectedDate = #1/1/2023#
                ' The archive box is ticked before the refresh, so the refresh is what brings the
                ' archived employee into the grid.
                f.tsckShowArchive.Checked = True
                f.tscmdRefresh.PerformClick()
                Assert.Contains("Zeller (archiviert) Bernd 8,00", Shown(f.dgDaten, 1, 2, "K"))
            End Sub)
    End Sub

    ' Anna leaves on 30.06.2023: her sick days and rotas of 2023 up to then stay in both lists.
    <Fact>
    Public Sub AbwesenheitskontenAndDienstausmassListAnEmployeeWhoLeftDuringTheYear()
        ' The rota that had no end is closed at the exit date, so the rota and the employment both
        ' end on 30.06.2023.
        ChronosTestDb.Exec("UPDATE mitarbeiter SET AustrittsDatum='2023-06-30' WHERE ID=@p0; UPDATE turnus SET Ende='2023-06-30' WHERE MitarbeiterID=@p0 AND Ende IS NULL", Anna)
        ChronosTestDb.Exec("INSERT INTO abwkonten (MitarbeiterID, GrundID, Tagesdatum, Wert, AbwKommentarID) VALUES (@p0, 2, '2023-05-10', 16, 100)", Anna)
        Report(Of frmAbwesenheitskontenliste)("miAbwesenheitskontenliste",
            Sub(f)
                f.tsdpMonth.Selector.SelectedDate = #1/1/2023#
                f.tscmdRefresh.PerformClick()
                Assert.Contains("Zander 16,00 30.06.2023", Shown(f.dgDaten, 1, "K", 4))
                ' The second report is opened from the same main window while the first stays
                ' open.
                Item(f.MdiParent, "miWeeklyHourOverview").PerformClick()
                Dim w = f.MdiParent.MdiChildren.OfType(Of frmWeeklyhourOverview).Single
                Application.DoEvents()
                w.tsdpMonth.Selector.SelectedDate = #1/1/2023#
                w.tscmdRefresh.PerformClick()
                ' The second rota now spans 01.04.2023 to 30.06.2023, which is 30 + 31 + 30 = 91
                ' days, instead of running to the year's end.
                Assert.Equal({"Zander 01.01.2023 31.03.2023 20 90", "Zander 01.04.2023 30.06.2023 40 91"}, Shown(w.dgDaten, 1, 5, 6, 7, 8))
            End Sub)
    End Sub

    <Fact>
    Public Sub DienstausmassShowsEachRotaOfTheYearWithItsDays()
        Report(Of frmWeeklyhourOverview)("miWeeklyHourOverview",
            Sub(f)
                f.tsdpMonth.Selector.SelectedDate = #1/1/2023#
                f.tscmdRefresh.PerformClick()
                ' Column 8 holds the days of each rota inside 2023. That gives 31 + 28 + 31 = 90
                ' for the first rota and 275 for 01.04 to 31.12. Bernd has no rota and so no row.
                Assert.Equal({"Zander 01.01.2023 31.03.2023 20 90", "Zander 01.04.2023 31.12.2023 40 275"}, Shown(f.dgDaten, 1, 5, 6, 7, 8))
            End Sub)
    End Sub

    <Fact>
    Public Sub EffektiveAnwesenheitSumsTheHoursPresentInTheMonth()
        ' The expected 9,50 equals 6 + 3 + 0.5: the two May entries with GrundID 1 plus the LZ50
        ' value. The GrundID 2 entry of 05.05 and the June entry are not part of that sum.
        ChronosTestDb.Exec("INSERT INTO istzeiten (MitarbeiterID, IstZeit, LZ50, Beginn, Ende, GrundID) VALUES (@p0, 6, 0.5, '2023-05-03 08:00', '2023-05-03 14:00', 1), (@p0, 3, 0, '2023-05-04 08:00', '2023-05-04 11:00', 1), (@p0, 8, 0, '2023-05-05 08:00', '2023-05-05 16:00', 2), (@p0, 8, 0, '2023-06-01 08:00', '2023-06-01 16:00', 1)", Anna)
        Report(Of frmEffektiveAnwesenheit)("miEffektiveAnweseheit",
            Sub(f)
                f.tsdpMonth.Selector.SelectedDate = #5/1/2023#
                f.tscmdRefresh.PerformClick()
                Assert.Equal({"Zander PKA 9,50", "Zeller Pharmazeut 0,00"}, Shown(f.dgDaten, 1, 3, 4))
            End Sub)
    End Sub

    <Fact>
    Public Sub EffektiveAnwesenheitLeavesOutTheHoursOnAllInActivities()
        ' The insert and LAST_INSERT_ID run in one Exec, so the new activity's ID comes back as
        ' allIn.
        Dim allIn = ChronosTestDb.Exec("INSERT INTO taetigkeit (FirmaID, Name, Kurz, AllIn) VALUES (1, 'All-In 85', 'T85', 1); SELECT LAST_INSERT_ID();")
        ChronosTestDb.Exec("INSERT INTO istzeiten (MitarbeiterID, IstZeit, Beginn, Ende, GrundID, TaetigkeitID) VALUES (@p0, 6, '2023-05-03 08:00', '2023-05-03 14:00', 1, 1), (@p0, 5, '2023-05-04 19:00', '2023-05-05 00:00', 1, @p1)", Anna, allIn)
        Try
            Report(Of frmEffektiveAnwesenheit)("miEffektiveAnweseheit",
                Sub(f)
                    f.tsdpMonth.Selector.SelectedDate = #5/1/2023#
                    f.tscmdRefresh.PerformClick()
                    ' Only the 6 hours on activity 1 remain. The 5 hours on the all-in activity
                    ' are not counted.
                    Assert.Equal({"Zander PKA 6,00", "Zeller Pharmazeut 0,00"}, Shown(f.dgDaten, 1, 3, 4))
                End Sub)
        Finally
            ' The constructor does not clean up taetigkeit, so the activity is removed here even
            ' when the report fails.
            ChronosTestDb.Exec("DELETE FROM taetigkeit WHERE ID=@p0", allIn)
        End Try
    End Sub

    <Fact>
    Public Sub GeburtstageListsTheEmployeesWithTheirYearsOfService()
        ' The entry date is set relative to Today, so the expected years of service stay 10 on any
        ' run date.
        ChronosTestDb.Exec("UPDATE mitarbeiter SET Geburtsdatum='1990-06-15', EintrittsDatum=@p1, Adresse1='Hauptstraße 1', PLZ=1010, Ort='Wien' WHERE ID=@p0", Anna, Today.AddYears(-10))
        ' Bernd's exit yesterday keeps him out of the list, which is why only Anna's line is
        ' expected.
        ChronosTestDb.Exec("UPDATE mitarbeiter SET AustrittsDatum=@p1 WHERE ID=@p0", Bernd, Today.AddDays(-1))
        Report(Of frmBirthdays)("miGeburtstage",
            Sub(f)
                f.tscmdRefresh.PerformClick()
                Assert.Equal({"Zander Anna 15.06.1990 10 Hauptstraße 1 1010 Wien"}, Shown(f.dgData, 0, 1, 2, 5, 6, 7, 8))
            End Sub)
    End Sub

    <Fact>
    Public Sub KontenlisteShowsTheVacationAndTimeOffBalancesAndExportsThemAsCsv()
        ChronosTestDb.Exec("INSERT INTO abwkonten (MitarbeiterID, GrundID, Tagesdatum, Wert, AbwKommentarID) VALUES (@p0, 6, '2023-04-01', 200, 100), (@p0, 3, '2023-04-01', 5, 100)", Anna)
        ChronosTestDb.Exec("INSERT INTO istzeiten (MitarbeiterID, IstZeit, Beginn, Ende, GrundID) VALUES (@p0, 8, '2023-05-11 08:00', '2023-05-11 16:00', 6)", Anna)
        ' The file is deleted beforehand, so the final Matches can only read what this export
        ' wrote.
        Dim csv = IO.Path.Combine(IO.Path.GetTempPath(), "kontenliste25.csv")
        IO.File.Delete(csv)
        Report(Of frmKontenlisteV2)("miKontenliste",
            Sub(f)
                ' WaitFor pumps window messages until IsBusy turns false, or for ten seconds at
                ' most. The form is awaited before the refresh and again before the grid is read.
                WaitFor(Function() Not f.IsBusy)
                f.tscmdRefresh.PerformClick()
                WaitFor(Function() Not f.IsBusy)
                ' 192,00 is the 200 of the GrundID 6 account less the 8 hours booked with GrundID
                ' 6 on 11.05.2023. The 5,00 matches the GrundID 3 account.
                Assert.Equal({"Zander Anna PKA 40 192,00 5,00"}, Shown(f.dgKontenliste, 1, 2, 3, 5, 6, 10))
                ' Answer(Of Form) is handed every window that becomes visible during the export.
                ' The check below picks out only the file dialog.
                Answer(Of Form)(Sub() f.miExportCSV.PerformClick(),
                                Sub(d)
                                    ' Once found, the dialog's editable combo box receives the
                                    ' path, and its accept button confirms it.
                                    If d.GetType.Name <> "DialogForm" Then Return
                                    Descendants(d).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = csv
                                    d.AcceptButton.PerformClick()
                                End Sub)
            End Sub)
        ' The regex needs Anna's data as a whole CSV line, separated by semicolons, starting after
        ' a line break and ending with 5,00.
        Assert.Matches("\nZander;Anna;PKA;[0-9.]+;40;192,00;.*5,00\r?\n", IO.File.ReadAllText(csv))
    End Sub

    <Fact>
    Public Sub UrlaubskontenlisteShowsTheEntitlementAndOpensTheYearOverview()
        ChronosTestDb.Exec("UPDATE mitarbeiter SET URL_IsAutoCalc=1 WHERE ID=@p0", Anna)
        ' The setting key's double backslash is a MySQL escape, so a single backslash is stored.
        ' ON DUPLICATE KEY UPDATE also covers a row that already exists.
        ChronosTestDb.Exec("INSERT INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, 'Absence\\VacMode', '1') ON DUPLICATE KEY UPDATE Value='1'")
        Try
            Report(Of frmUrlaubsliste)("miUrlaubskontenliste",
                Sub(f)
                    ' Refresh stays disabled while the list is busy, so the date is set only once
                    ' it is enabled. The grid is read only after the refresh has enabled it again.
                    WaitFor(Function() f.tscmdRefresh.Enabled)
                    f.tsdpDate.Selector.SelectedDate = #6/30/2025#
                    f.tscmdRefresh.PerformClick()
                    WaitFor(Function() f.tscmdRefresh.Enabled)
                    Assert.Equal({"Zander Anna 40 5 500,00 200,00 700,00"}, Shown(f.dgUrlaubsliste, 1, 2, 5, 6, 7, 8, 9))
                    Dim row = f.dgUrlaubsliste.Rows.Cast(Of DataGridViewRow).Single(Function(r) "Zander".Equals(r.Cells(1).Value))
                    f.dgUrlaubsliste.CurrentCell = row.Cells(1)
                    ' OnCellDoubleClick is protected, so reflection calls it to raise
                    ' CellDoubleClick on Anna's row, as a double-click would.
                    GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.dgUrlaubsliste, {New DataGridViewCellEventArgs(1, row.Index)})
                    Dim details = f.MdiParent.MdiChildren.OfType(Of frmVacationDetails).Single
                    Application.DoEvents()
                    Assert.Equal({"Anna Zander", "UJ 2025/2026", "500,00", "700,00"}, {details.tslblUsername.Text, details.tslblCurrentYear.Text, details.lblRest.Text, details.lblGesamt.Text})
                End Sub)
        Finally
            ' The setting is first set to 0 and company 1's settings are reloaded while the row
            ' still exists. That way the loaded settings no longer hold 1 when the row is deleted.
            ChronosTestDb.Use()
            ChronosTestDb.Exec("UPDATE firma_settings SET Value='0' WHERE FirmaID=1 AND `Key`='Absence\\VacMode'")
            Settings.Settings.Companys(1).Load()
            ChronosTestDb.Exec("DELETE FROM firma_settings WHERE FirmaID=1 AND `Key`='Absence\\VacMode'")
        End Try
    End Sub

    <Fact>
    Public Sub KranklisteSumsTheSickDoctorAndCareHoursOfTheMonth()
        ChronosTestDb.Exec("INSERT INTO istzeiten (MitarbeiterID, IstZeit, LZ50, Beginn, Ende, GrundID) VALUES (@p0, 8, 0.5, '2023-05-03 08:00', '2023-05-03 16:00', 2), (@p0, 2, 0, '2023-05-04 08:00', '2023-05-04 10:00', 4), (@p0, 8, 0, '2023-06-01 08:00', '2023-06-01 16:00', 2)", Anna)
        ChronosTestDb.Exec("INSERT INTO abwkonten (MitarbeiterID, GrundID, Tagesdatum, Wert, AbwKommentarID) VALUES (@p0, 7, '2023-05-20', -4, 100)", Anna)
        Report(Of frmKrankliste)("miKrankliste",
            Sub(f)
                f.tsdpMonth.Selector.SelectedDate = #5/1/2023#
                f.tscmdRefresh.PerformClick()
                ' -8,50 is the May entry's 8 hours plus its 0.5 of LZ50, shown negative. -2,00 is
                ' the GrundID 4 entry, and -4,00 is the GrundID 7 account. The June entry is
                ' outside the month.
                Assert.Equal({"Zander -8,50 -2,00 -4,00", "Zeller 0,00 0,00 0,00"}, Shown(f.dgDaten, 1, 4, 5, 6))
            End Sub)
    End Sub

    <Fact>
    Public Sub KranklisteCountsAccountAndTimeEntriesOfTheMonthOnce()
        ChronosTestDb.Exec("INSERT INTO istzeiten (MitarbeiterID, IstZeit, Beginn, Ende, GrundID) VALUES (@p0, 8, '2023-05-03 08:00', '2023-05-03 16:00', 2), (@p0, 2, '2023-05-04 08:00', '2023-05-04 10:00', 4)", Anna)
        ChronosTestDb.Exec("INSERT INTO abwkonten (MitarbeiterID, GrundID, Tagesdatum, Wert, AbwKommentarID) VALUES (@p0, 2, '2023-05-10', 20, 100), (@p0, 4, '2023-05-10', 5, 100), (@p0, 7, '2023-05-20', -4, 100)", Anna)
        Report(Of frmKrankliste)("miKrankliste",
            Sub(f)
                f.tsdpMonth.Selector.SelectedDate = #5/1/2023#
                f.tscmdRefresh.PerformClick()
                ' The accounts less the time entries give 20 - 8 = 12,00 and 5 - 2 = 3,00. Each
                ' entry is counted once.
                Assert.Equal({"Zander 12,00 3,00 -4,00", "Zeller 0,00 0,00 0,00"}, Shown(f.dgDaten, 1, 4, 5, 6))
            End Sub)
    End Sub

    ''' <summary>Thirteen weeks of the third quarter 2023 at 40 hours, one of them sick: 13 - 5 * 13 / 52 - 1 = 10.75 weeks at 2 €.</summary>
    <Fact>
    Public Sub MantelwaescheCountsTheWeeksWithoutVacationAndAbsence()
        ChronosTestDb.Exec("INSERT INTO istzeiten (MitarbeiterID, IstZeit, Beginn, Ende, GrundID) VALUES (@p0, 40, '2023-08-07 08:00', '2023-08-11 16:00', 2)", Anna)
        Report(Of frmMantelwaesche)("miMantelwaesche",
            Sub(f)
                WaitFor(Function() Not f.IsBusy)
                ' 03.07.2023 to 01.10.2023 spans 91 days, so 13 weeks.
                f.tsdpDate.Selector.Start = #7/3/2023#
                f.tsdpDate.Selector.End = #10/1/2023#
                f.nudMantelwaescheBetrag.Value = 2
                f.tscmdRefresh.PerformClick()
                WaitFor(Function() Not f.IsBusy)
                ' Bernd has no absence, so he gets 13 - 1,25 = 11,75 weeks, and 11,75 * 2 = 23,50.
                Assert.Equal({"Zander 13 1,25 40,00 1,00 10,75 21,50", "Zeller 13 1,25 0,00 0,00 11,75 23,50"}, Shown(f.dgDaten, 0, 2, 3, 4, 5, 6, 7))
            End Sub)
    End Sub

    <Fact>
    Public Sub SollstundenSumsThePlannedHoursOfTheMonth()
        Report(Of frmSollBetweenDates)("miSollList",
            Sub(f)
                f.tsdpMonth.Selector.SelectedDate = #3/1/2023#
                f.tscmdRefresh.PerformClick()
                ' March 2023 has 23 weekdays at 4 hours each, giving 92,00.
                Assert.Equal({"Zander PKA 92,00", "Zeller Pharmazeut 0,00"}, Shown(f.dgDaten, 1, 3, 4))
            End Sub)
    End Sub

    <Fact>
    Public Sub NachtdiensteListsThePlannedNightsOfThePeriod()
        ChronosTestDb.Exec("INSERT INTO nachtdienst_dienste (FirmaID, MitarbeiterID, Datum) VALUES (1, @p0, '2023-05-10'), (1, @p0, '2023-08-10')", Anna)
        Report(Of frmNachtdienstListe)("miNachtdienstliste",
            Sub(f)
                f.tsdpsDate.Selector.Start = #5/1/2023#
                f.tsdpsDate.Selector.End = #5/31/2023#
                f.tscmdRefresh.PerformClick()
                ' Only the night of 10.05.2023 falls in the chosen period. The one on 10.08.2023
                ' is left out.
                Assert.Equal({"19 Mi 10.05.2023 Anna Zander ND Mai, 2023 - außertourlich"}, Shown(f.dgData, 1, 2, 3, 4, 5, 6))
            End Sub)
    End Sub

    <Fact>
    Public Sub NachtdienstSummenCountsNightsStandbyHoursAndFeesOfTheMonth()
        ' The fee group ID comes from LAST_INSERT_ID and is passed as @p1. The constructor removes
        ' the group on the next run.
        Dim fee = ChronosTestDb.Exec("INSERT INTO nachtdienst_taxgruppen (FirmaID, Kurz, Name) VALUES (1, 'T85', 'Taxe 85'); SELECT LAST_INSERT_ID();")
        ChronosTestDb.Exec("INSERT INTO nachtdienst_taxgr_ma (TaxGrpID, MitarbeiterID, Datum, Anzahl) VALUES (@p1, @p0, '2023-05-10', 2), (@p1, @p0, '2023-05-11', 1)", Anna, fee)
        ChronosTestDb.Exec("INSERT INTO nachtdienst_dienste (FirmaID, MitarbeiterID, Datum) VALUES (1, @p0, '2023-05-10'), (1, @p0, '2023-05-11'), (1, @p0, '2023-06-10')", Anna)
        ChronosTestDb.Exec("INSERT INTO istzeiten (MitarbeiterID, IstZeit, Beginn, Ende, TaetigkeitID) VALUES (@p0, 5, '2023-05-12 19:00', '2023-05-13 00:00', 2)", Anna)
        Report(Of frmNachtdienstSummen)("miNachtdeisntListeMon",
            Sub(f)
                f.tsdpMonth.Selector.SelectedDate = #5/1/2023#
                f.tscmdRefresh.PerformClick()
                ' The 2 counts the May nights (the June one is outside the month), the 5 is the
                ' hours of the TaetigkeitID 2 entry, and the 3 is the fee counts 2 + 1.
                Assert.Equal({"Zander Anna 2 5 0 Taxe 85 3"}, Shown(f.dgDaten, 1, 2, 3, 4, 5, 6, 7))
            End Sub)
    End Sub

    <Fact>
    Public Sub VerspaeteteBuchungenListsTheBookingsConfirmedLate()
        ' All times are relative to Today, so the test holds on any run date. The third entry is
        ' created at its own begin time, while the first two are created on Today for bookings two
        ' days earlier.
        ChronosTestDb.Exec("INSERT INTO istzeiten (MitarbeiterID, IstZeit, Beginn, Ende, DateCreate) VALUES (@p0, 4, @p1, @p1, @p2), (@p0, 4, @p3, @p3, @p4), (@p0, 4, @p2, @p2, @p2)", Anna, Today.AddDays(-2).AddHours(8), Today.AddDays(-2).AddHours(9.5), Today.AddHours(0.1), Today.AddHours(0.5))
        Report(Of frmDelayList)("miDelayList",
            Sub(f)
                f.tscmdRefresh.PerformClick()
                ' The expected times follow from the offsets: 0.1 h is 00:06, 0.5 h is 00:24, 8 h
                ' is 08:00, and 9.5 - 8 = 1.5 h is 01:30.
                Assert.Equal({$"Zander {Today:d} 00:06:00 00:24:00", $"Zander {Today.AddDays(-2):d} 08:00:00 01:30:00"}, Shown(f.dgData, 0, 2, 3, 5))
            End Sub)
    End Sub
End Class
