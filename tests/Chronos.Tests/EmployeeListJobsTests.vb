Imports Xunit

''' <summary>
''' The jobs of Verwaltung › Mitarbeiter, as admin in company 1 against chronos_test: copies, delete,
''' lock, CSV and terminal export, the vacation year and the pattern list. Anna and Bernd are this
''' class's employees (Anna with a pattern of 40 hours since 2024 and card number 8301).
''' </summary>
<Collection("chronos_test")>
Public Class EmployeeListJobsTests
    Private Const Anna As Integer = 83001
    Private Const Bernd As Integer = 83002
    ''' <summary>
    ''' Each test instance gets its own randomly named temp folder. It is created in the constructor
    ''' and deleted in AtEmployee's Finally, so export files from earlier runs never meet this run's
    ''' asserts.
    ''' </summary>
    Private ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "mitarbeiter-" & IO.Path.GetRandomFileName())

    Public Sub New()
        ChronosTestDb.Use()
        ' Removes every company-1 employee whose surname starts with 'T23 ', which includes copies
        ' left by earlier runs.
        ChronosTestDb.Exec("DELETE FROM mitarbeiter WHERE FirmaID=1 AND Nachname LIKE 'T23 %'")
        ' Anna's pattern days go first, while the join to turnus can still find them; then her
        ' patterns and absence accounts go, and only then the employees themselves.
        ChronosTestDb.Exec("DELETE tt FROM turnustag tt JOIN turnus t ON t.ID=tt.TurnusID WHERE t.MitarbeiterID=@p0; DELETE FROM turnus WHERE MitarbeiterID=@p0; DELETE FROM abwkonten WHERE MitarbeiterID=@p0", Anna)
        ChronosTestDb.Exec("DELETE FROM mitarbeiter WHERE ID IN (@p0, @p1)", Anna, Bernd)
        ' Anna carries external ID '8301', the card number the Dormakaba export writes, and
        ' URL_IsAutoCalc 1. Bernd has an empty external ID and 0.
        ChronosTestDb.Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, ExterneMAID, TaetigkeitID, EintrittsDatum, URL_IsAutoCalc) VALUES (@p0, 1, 'T23 Acker', 'Anna', '8301', 1, '2020-01-01', 1), (@p1, 1, 'T23 Bauer', 'Bernd', '', 1, '2020-01-01', 0)", Anna, Bernd)
        ' A pattern without days, from 2024-01-01 with rhythm 1 and 40 weekly hours; the
        ' Turnusliste test reads exactly these values back.
        ChronosTestDb.Exec("INSERT INTO turnus (MitarbeiterID, Beginn, Rythmus, Wochenstunden) VALUES (@p0, '2024-01-01', 1, 40)", Anna)
        IO.Directory.CreateDirectory(Folder)
    End Sub

    ''' <summary>Verwaltung › Mitarbeiter with the employee as the current row; test runs, then the copies go.</summary>
    Private Sub AtEmployee(id As Integer, test As Action(Of frmMain, frmMitarbeiter))
        Try
            RunProgram(Sub(main)
                           Login(main, "admin", "Chronos2025")
                           Item(main, "miMember").PerformClick()
                           ' The wait for more than two rows lets the list finish loading before
                           ' Single picks the row by Id.
                           WaitFor(Function() main.MdiChildren.OfType(Of frmMitarbeiter).Any(Function(f) f.dgMembersList.RowCount > 2))
                           Dim list = main.MdiChildren.OfType(Of frmMitarbeiter).Single
                           ' Single throws unless exactly one bound Employee has the given Id;
                           ' cell 1 of that row becomes current, so the list's jobs act on that
                           ' employee.
                           list.dgMembersList.CurrentCell = list.dgMembersList.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, Employee).Id = id).Cells(1)
                           test(main, list)
                       End Sub)
        Finally
            ' Use runs again before the cleanup because Exec builds its connection string from
            ' Base's shared settings.
            ChronosTestDb.Use()
            ' Switched off rather than deleted: the program keeps a setting it has read until the database gives another value.
            ChronosTestDb.Exec("DELETE FROM mitarbeiter WHERE FirmaID=1 AND Nachname LIKE 'T23 %<Kopie>'; UPDATE firma_settings SET Value='False' WHERE FirmaID=1 AND `Key` IN (@p0, @p1)", "Interfaces\GatActive", "Interfaces\DorActive")
            ' Passing True deletes the folder along with any export files written into it.
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub CopiesOfTheCurrentAndOfTwoOtherEmployeesAreSaved()
        AtEmployee(Anna, Sub(main, list)
                             ' Neu › Kopie von aktuellem Mitarbeiter opens the copy's master data.
                             list.tscmdNewCopyThis.PerformClick()
                             WaitFor(Function() main.MdiChildren.OfType(Of frmMitarbeiterEdit).Any)
                             Assert.Equal("T23 Acker<Kopie>", main.MdiChildren.OfType(Of frmMitarbeiterEdit).Single.txtNachname.Text)
                             ' Kopie von anderen Mitarbeiter(n): Anna and Bernd ticked, OK, and the question answered OK.
                             Dim copies = Function() CInt(ChronosTestDb.Exec("SELECT COUNT(*) FROM mitarbeiter WHERE FirmaID=1 AND Nachname LIKE 'T23 %<Kopie>'"))
                             ' Messages wraps the click so the question asked after OK is
                             ' answered. WaitFor then blocks until there are three copies: the one
                             ' from the current employee above plus one each for Anna and Bernd.
                             Answer(Of MemberListDialogV3)(Sub() Messages(Sub()
                                                                              list.tscmdNewCopyFrom.PerformClick()
                                                                              WaitFor(Function() copies() = 3)
                                                                          End Sub),
                                                           Sub(d)
                                                               For Each r In d.dgMitarbeiter.Rows.Cast(Of DataGridViewRow).Where(Function(x) {"T23 Acker", "T23 Bauer"}.Contains(x.Cells(d.cNachname.Index).Value.ToString))
                                                                   ' Setting cChecked to 1 ticks the row; rows are
                                                                   ' matched by surname, since both names are unique
                                                                   ' within company 1.
                                                                   r.Cells(d.cChecked.Index).Value = 1
                                                               Next
                                                               d.tscmdOK.PerformClick()
                                                           End Sub)
                             ' Ordering by surname and then by ID puts both Anna copies before
                             ' Bernd's.
                             Assert.Equal("Anna T23 Acker<Kopie>,Anna T23 Acker<Kopie>,Bernd T23 Bauer<Kopie>", ChronosTestDb.Exec("SELECT GROUP_CONCAT(Vorname, ' ', Nachname ORDER BY Nachname, ID) FROM mitarbeiter WHERE FirmaID=1 AND Nachname LIKE 'T23 %<Kopie>'"))
                         End Sub)
    End Sub

    <Fact>
    Public Sub DeletedEmployeeLeavesTheList()
        AtEmployee(Bernd, Sub(main, list)
                              Assert.Equal({"Mitarbeiter wird PERMAMENT aus allen Anzeigen entfernt und ist nicht mehr bearbeitbar."}, Messages(Sub() list.tscmdLoeschen.PerformClick()))
                              WaitFor(Function() list.dgMembersList.Rows.Cast(Of DataGridViewRow).All(Function(r) CType(r.DataBoundItem, Employee).Id <> Bernd))
                              Assert.DoesNotContain(Bernd, list.dgMembersList.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, Employee).Id))
                          End Sub)
        ' The row stays in the table; deletion shows as Geloschen 2.
        Assert.Equal(2, CInt(ChronosTestDb.Exec("SELECT Geloschen FROM mitarbeiter WHERE ID=@p0", Bernd)))
    End Sub

    <Fact>
    Public Sub GesperrtLocksAndUnlocksTheLogin()
        Dim locked = Function() CInt(ChronosTestDb.Exec("SELECT IsLockedOut FROM mitarbeiter WHERE ID=@p0", Anna))
        AtEmployee(Anna, Sub(main, list)
                             ' A click into the "Gesperrt" cell: locking asks first, unlocking does not.
                             Dim click = Sub() GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list.dgMembersList, {New DataGridViewCellEventArgs(list.cIsLockedOut.Index, list.dgMembersList.CurrentRow.Index)})
                             Assert.Equal({"Das Benutzerkonto des Mitarbeiters wird gesperrt. Er kann sich danach nicht mehr anmelden."}, Messages(click))
                             Assert.Equal(1, locked())
                             ' The second click must show no message and must bring IsLockedOut
                             ' back to 0.
                             Assert.Empty(Messages(click))
                             Assert.Equal(0, locked())
                         End Sub)
    End Sub

    <Fact>
    Public Sub CsvExportWritesTheListedEmployees()
        ' The text is held outside the lambda so the assert can run after RunProgram has returned.
        Dim file = IO.Path.Combine(Folder, "liste.csv"), text = ""
        AtEmployee(Anna, Sub(main, list)
                             Answer(Of Form)(Sub() list.miExportCSV.PerformClick(),
                                             Sub(d)
                                                 ' Answer(Of Form) sees every form that opens; any
                                                 ' form other than the save dialog is left alone.
                                                 If d.Text <> "Save As" Then Return
                                                 ' Mono's save dialog: the file name into its editable box, then Save.
                                                 Descendants(d).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                                 Descendants(d).OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                                             End Sub)
                             text = IO.File.ReadAllText(file)
                         End Sub)
        Assert.Contains("T23 Acker", text)
    End Sub

    <Fact>
    Public Sub TerminalExportWritesTheCardsOfBothTerminals()
        For Each k In {"GatActive", "DorActive", "GatExportPath", "DorExportPath", "GatImportPath", "DorImportPath"}
            ' Upserts the six interface settings: both Active keys become True, and each path
            ' points into Folder under the key's own name, so both exports land there.
            ChronosTestDb.Exec("INSERT INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, @p1) ON DUPLICATE KEY UPDATE Value=@p1", "Interfaces\" & k, If(k.EndsWith("Active"), "True", IO.Path.Combine(Folder, k)))
        Next
        AtEmployee(Anna, Sub(main, list)
                             ' Export › zu Gantner-Terminal(s), zu Dormakaba-Terminal(s).
                             For Each mi In {list.miExportGat, list.miExportDor}
                                 ' Each export must raise exactly one message that reports the
                                 ' number of employees exported.
                                 Assert.Matches("^\d+ Mitarbeiter erfolgreich exportiert/aktualisiert.$", Messages(Sub() mi.PerformClick()).Single)
                             Next
                             Assert.Matches("(?m)^1010;\d+;83001;Anna T23 Acker;;", IO.File.ReadAllText(IO.Path.Combine(Folder, "GatExportPath")))
                             ' A Dormakaba line carries the card number 8301, then Anna's ID
                             ' 83001, her quoted name, and the entry date 2020-01-01 00:00 written
                             ' as 202001010000.
                             Assert.Matches("(?m)^\w+,8301,,1,83001,""Anna T23 Acker"",202001010000,", IO.File.ReadAllText(IO.Path.Combine(Folder, "DorExportPath")))
                         End Sub)
    End Sub

    <Fact>
    Public Sub DormakabaExportWritesTheNamesInTheCodePageOfItsHeader()
        ' 'Ä' is one byte in code page 28591 but two in UTF-8, so the Contains below only matches
        ' if the file was written in the header's code page.
        ChronosTestDb.Exec("UPDATE mitarbeiter SET Vorname='Änne' WHERE ID=@p0", Anna)
        ' VALUES(Value) gives each duplicate row the value of its own insert, so the path and the
        ' flag can be upserted in one statement.
        ChronosTestDb.Exec("INSERT INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, 'True'), (1, @p1, @p2) ON DUPLICATE KEY UPDATE Value=VALUES(Value)", "Interfaces\DorActive", "Interfaces\DorExportPath", IO.Path.Combine(Folder, "DorExportPath"))
        AtEmployee(Anna, Sub(main, list)
                             Assert.Matches("^\d+ Mitarbeiter erfolgreich exportiert/aktualisiert.$", Messages(Sub() list.miExportDor.PerformClick()).Single)
                             ' The header names ISO8859-1, the terminal reads the names in it.
                             Assert.Contains(",""Änne T23 Acker"",", System.Text.Encoding.GetEncoding(28591).GetString(IO.File.ReadAllBytes(IO.Path.Combine(Folder, "DorExportPath"))))
                         End Sub)
    End Sub

    <Fact>
    Public Sub UrlaubsJahresuebersichtSavesTheEntitlementOfTheShownYear()
        ' Reads the non-deleted entitlement row (GrundID 6, AbwKommentarID 2) as its date and
        ' value; there is none before the save.
        Dim entitlement = Function() ChronosTestDb.Exec("SELECT CONCAT(Tagesdatum, ' ', Wert) FROM abwkonten WHERE MitarbeiterID=@p0 AND GrundID=6 AND AbwKommentarID=2 AND Geloschen=0", Anna)
        AtEmployee(Anna, Sub(main, list)
                             list.tscmdVacDetails.PerformClick()
                             Dim f = main.MdiChildren.OfType(Of frmVacationDetails).Single
                             WaitFor(Function() f.tscmdSave.Enabled)
                             Assert.Equal("UJ " & Today.Year, f.tslblCurrentYear.Text)
                             Assert.Null(entitlement())
                             Assert.Equal({"[SysAdmin] Achtung, Urlaubsberechung TYP1 aktiv!"}, Messages(Sub() f.tscmdSave.PerformClick()))
                         End Sub)
        ' The entitlement is stored on 1 January of the current year, and Wert is printed with
        ' four decimals.
        Assert.Equal(Today.Year & "-01-01 200.0000", entitlement())
    End Sub

    <Fact>
    Public Sub TurnuslisteShowsThePatternsOfTheEmployee()
        AtEmployee(Anna, Sub(main, list)
                             list.tscmdTurnusliste.PerformClick()
                             Dim f = main.MdiChildren.OfType(Of frmTurnusliste).Single
                             WaitFor(Function() f.tscmdPrint.Enabled)
                             ' Columns 0, 1, 3 and 4 of the first row are compared as formatted
                             ' text. They must show the seeded start 01.01.2024, the 40 weekly
                             ' hours, the rhythm 1, and "0".
                             Assert.Equal({"01.01.2024", "40", "1", "0"}, {0, 1, 3, 4}.Select(Function(i) f.dgData.Rows(0).Cells(i).FormattedValue.ToString))
                         End Sub)
    End Sub

End Class
