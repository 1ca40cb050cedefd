Imports Xunit

''' <summary>
''' Verwaltung › Echtzeitverwaltung (delete, terminal import), its Buchungshistorie and Bezahlte
''' Pausen, as admin in company 1 against chronos_test, with real-time recording switched on and
''' Dora (card 8303, no pattern) as this class's employee.
''' </summary>
<Collection("chronos_test")>
Public Class TimeRecordingAdminTests
    ''' <summary>
    ''' Employee ID used by every query in this class; the constructor deletes and re-creates this
    ''' employee before each test.
    ''' </summary>
    Private Const Dora As Integer = 83003
    ''' <summary>
    ''' Instance fields are set again for each test, because xUnit builds a new instance of the
    ''' class for every test; every booking the tests write falls on this day.
    ''' </summary>
    Private ReadOnly Day As Date = Today.AddDays(-2)
    ''' <summary>
    ''' A random name under the temp path, so each test gets its own terminal folder; the
    ''' constructor creates it and the Finally in InWindow deletes it.
    ''' </summary>
    Private ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "terminal-" & IO.Path.GetRandomFileName())

    ''' <summary>
    ''' Resets Dora before each test: her rows in the dependent tables go first, then her employee
    ''' row, then she is inserted anew and the company's recording mode is written.
    ''' </summary>
    Public Sub New()
        ChronosTestDb.Use()
        For Each t In {"istzeiten", "istzeiten_imp", "istzeiten_imp_log", "abwkonten"}
            ChronosTestDb.Exec("DELETE FROM " & t & " WHERE MitarbeiterID=@p0", Dora)
        Next
        ' The employee row is deleted only after the rows that carry its ID.
        ChronosTestDb.Exec("DELETE FROM mitarbeiter WHERE ID=@p0", Dora)
        ' Bookings that other classes left in company 1 would be ticked in the import list too.
        ChronosTestDb.Exec("DELETE i FROM istzeiten_imp i JOIN mitarbeiter m ON m.ID=i.MitarbeiterID WHERE m.FirmaID=1")
        ' ExterneMAID '8303' is the card number the terminal files below carry, and the surname
        ' 'T23 Dorn' is what the grid rows are found by.
        ChronosTestDb.Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, ExterneMAID, TaetigkeitID, FunktionID, EintrittsDatum) VALUES (@p0, 1, 'T23 Dorn', 'Dora', '8303', 1, 3, '2020-01-01')", Dora)
        ' ON DUPLICATE KEY UPDATE makes the write work whether or not company 1 already has the
        ' key; InWindow puts it back to '0'.
        ChronosTestDb.Exec("INSERT INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, '2') ON DUPLICATE KEY UPDATE Value='2'", "General\ErfassungsArt")
        IO.Directory.CreateDirectory(Folder)
    End Sub

    ''' <summary>Logged in as admin, the window that the menu item opens; the settings go back afterwards.</summary>
    Private Sub InWindow(Of T As Form)(menu As String, test As Action(Of frmMain, T))
        ' Try/Finally so the settings and the folder are reset even when an assertion inside the
        ' test fails.
        Try
            RunProgram(Sub(main)
                           ' The login's messages are not checked here; only the window the menu
                           ' opens is.
                           Login(main, "admin", "Chronos2025")
                           ' Messages wraps the click, so any message box that opening the window
                           ' shows is answered; its texts are dropped.
                           Messages(Sub() Item(main, menu).PerformClick())
                           ' Single fails if no window of type T, or more than one, is open.
                           Dim f = main.MdiChildren.OfType(Of T).Single
                           WaitFor(Function() f.Visible)
                           test(main, f)
                       End Sub)
        Finally
            ' The cleanup sets ErfassungsArt to '0' and the two flag keys to 'False' in one
            ' UPDATE, and removes the admin_global row that the Buchungshistorie test inserts for
            ' user 1.
            ChronosTestDb.Use()
            ' Switched off rather than deleted: the program keeps a setting it has read until the database gives another value.
            ChronosTestDb.Exec("UPDATE firma_settings SET Value=IF(`Key`=@p0, '0', 'False') WHERE FirmaID=1 AND `Key` IN (@p0, @p1, @p2); DELETE FROM admin_global WHERE MitarbeiterID=1", "General\ErfassungsArt", "Interfaces\GatActive", "BezahltePause\Aktiv")
            ' Deleted recursively, so a terminal file the import left behind goes with the folder.
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    ''' <summary>
    ''' The import grid's rows for Dora only, read once the window has bound the grid.
    ''' </summary>
    Private Shared Function Imported(f As frmEchtzeitverwaltung) As List(Of Query.Terminal.mdlQuery_Terminal.EchtzeitImport)
        WaitFor(Function() f.dgImport.DataSource IsNot Nothing)
        ' CType throws if the grid is bound to anything other than a sequence of EchtzeitImport
        ' rows.
        Return CType(f.dgImport.DataSource, IEnumerable(Of Query.Terminal.mdlQuery_Terminal.EchtzeitImport)).Where(Function(r) r.UserId = Dora).ToList
    End Function

    <Fact>
    Public Sub LoeschenDeletesTheTickedBookings()
        ' A Kommt booking (KoGe 1) at 08:00 and a Geht booking (KoGe 2) at 12:00; the import list
        ' shows them as one row, so Single holds and the message counts one item.
        ChronosTestDb.Exec("INSERT INTO istzeiten_imp (MitarbeiterID, Zeitstempel, KoGe) VALUES (@p0, @p1, 1); INSERT INTO istzeiten_imp (MitarbeiterID, Zeitstempel, KoGe) VALUES (@p0, @p2, 2)", Dora, Day.AddHours(8), Day.AddHours(12))
        InWindow(Of frmEchtzeitverwaltung)("miTimeimport", Sub(main, f)
                                                              Imported(f).Single.Selected = True
                                                              Assert.Equal({"Ausgewählten Elemente: 1", "Löschen abgeschlossen."}, Messages(Sub() f.tscmdDelete.PerformClick()))
                                                              f.tscmdRefresh.PerformClick()
                                                              Assert.Empty(Imported(f))
                                                          End Sub)
        ' Checked after the program has closed: both raw bookings, not just the one list row, end
        ' up in istzeiten_imp_log.
        Assert.Equal(2, CInt(ChronosTestDb.Exec("SELECT COUNT(*) FROM istzeiten_imp_log WHERE MitarbeiterID=@p0", Dora)))
    End Sub

    <Fact>
    Public Sub ImportSplitsALateShiftAroundItsAutomaticPause()
        ' Switched on only for this test; the Finally below writes '0' again.
        ChronosTestDb.Exec("INSERT INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, '1') ON DUPLICATE KEY UPDATE Value='1'", "Echtzeit\AutoCalcPause30")
        ' Kommt at 15:00 and Geht at 23:00 on Day.
        ChronosTestDb.Exec("INSERT INTO istzeiten_imp (MitarbeiterID, Zeitstempel, KoGe) VALUES (@p0, @p1, 1); INSERT INTO istzeiten_imp (MitarbeiterID, Zeitstempel, KoGe) VALUES (@p0, @p2, 2)", Dora, Day.AddHours(15), Day.AddHours(23))
        Try
            InWindow(Of frmEchtzeitverwaltung)("miTimeimport", Sub(main, f)
                                                                  Imported(f).Single.Selected = True
                                                                  Assert.Equal({"Ausgewählten Elemente: 1", "Import abgeschlossen."}, Messages(Sub() f.tscmdImport.PerformClick()))
                                                              End Sub)
        Finally
            ChronosTestDb.Exec("UPDATE firma_settings SET Value='0' WHERE FirmaID=1 AND `Key`=@p0", "Echtzeit\AutoCalcPause30")
        End Try
        ' 15:00-23:00 is eight hours: the 30 minutes' pause lies in its middle.
        Assert.Equal("15:00-19:00|19:30-23:00", ChronosTestDb.Exec("SELECT GROUP_CONCAT(CONCAT(TIME_FORMAT(Beginn, '%H:%i'), '-', TIME_FORMAT(Ende, '%H:%i')) ORDER BY Beginn SEPARATOR '|') FROM istzeiten WHERE MitarbeiterID=@p0", Dora))
    End Sub

    ''' <summary>
    ''' The import path setting points into this test's own folder, and the file is written only
    ''' once the window is open.
    ''' </summary>
    <Fact>
    Public Sub GantnerImportListsTheBookingsOfTheTerminalFile()
        Dim file = IO.Path.Combine(Folder, "buchungen.csv")
        ' VALUES(Value) gives each of the two keys its own new value when the key already exists.
        ChronosTestDb.Exec("INSERT INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, 'True'), (1, @p1, @p2) ON DUPLICATE KEY UPDATE Value=VALUES(Value)", "Interfaces\GatActive", "Interfaces\GatImportPath", file)
        InWindow(Of frmEchtzeitverwaltung)("miTimeimport", Sub(main, f)
                                                              ' The terminal's file: the card number in the seventh field, the time in the third.
                                                              IO.File.WriteAllLines(file, {$"1;1;{Day:yyyyMMdd}080000;0;0;0;8303;0", $"1;1;{Day:yyyyMMdd}163000;0;0;0;8303;0"})
                                                              ' One message for the whole run, counting both lines
                                                              ' of the file.
                                                              Assert.Equal({"Datei(en) verarbeitet: Es wurden 2 Buchungen importiert. "}, Messages(Sub() f.miImportGat.PerformClick()))
                                                              ' The file names no direction: both bookings wait under Anomalien for the user to edit the day.
                                                              Dim shown = CType(f.dgAnomalies.DataSource, IEnumerable(Of Query.Terminal.mdlQuery_Terminal.EchtzeitAnomalie)).Where(Function(a) a.UID = Dora)
                                                              ' Both sides are compared as text, so Datum is
                                                              ' written in the same short date format as the
                                                              ' expected values, and the order is fixed by
                                                              ' sorting.
                                                              Assert.Equal({$"{Day:d} 08:00", $"{Day:d} 16:30"}, shown.Select(Function(a) $"{a.Datum:d} {a.Kommt}").OrderBy(Function(x) x))
                                                              ' The import removes the file it has processed.
                                                              Assert.False(IO.File.Exists(file))
                                                          End Sub)
    End Sub

    <Fact>
    Public Sub GantnerImportBooksAFileThatArrivesDuringTheImportOnce()
        Dim file = IO.Path.Combine(Folder, "buchungen.csv")
        ChronosTestDb.Exec("INSERT INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, 'True'), (1, @p1, @p2) ON DUPLICATE KEY UPDATE Value=VALUES(Value)", "Interfaces\GatActive", "Interfaces\GatImportPath", file)
        InWindow(Of frmEchtzeitverwaltung)("miTimeimport", Sub(main, f)
                                                              ' Only the 08:00 booking is in the first file.
                                                              IO.File.WriteAllLines(file, {$"1;1;{Day:yyyyMMdd}080000;0;0;0;8303;0"})
                                                              ' The terminal writes its next file right after the first one is deleted.
                                                              Dim terminal = Task.Run(Sub()
                                                                                          ' Polls every 10 ms until the import deletes the
                                                                                          ' first file, then writes the 16:30 booking under
                                                                                          ' the same name.
                                                                                          Do While IO.File.Exists(file) : Threading.Thread.Sleep(10) : Loop
                                                                                          IO.File.WriteAllLines(file, {$"1;1;{Day:yyyyMMdd}163000;0;0;0;8303;0"})
                                                                                      End Sub)
                                                              ' The single message counts 2 bookings, so the file
                                                              ' written during the run is processed in that same
                                                              ' run.
                                                              Assert.Equal({"Datei(en) verarbeitet: Es wurden 2 Buchungen importiert. "}, Messages(Sub() f.miImportGat.PerformClick()))
                                                              ' Waits for the terminal task, so it has finished
                                                              ' before the Finally deletes the folder and any
                                                              ' exception in it is raised here.
                                                              terminal.Wait()
                                                          End Sub)
        ' Exactly two rows: neither booking is imported twice.
        Assert.Equal(2, CInt(ChronosTestDb.Exec("SELECT COUNT(*) FROM istzeiten_imp WHERE MitarbeiterID=@p0", Dora)))
    End Sub

    <Fact>
    Public Sub BuchungshistorieRestoresTheArchivedBookingsOfTheChosenDays()
        ' Inserted for user 1 here and removed again by the cleanup in InWindow.
        ChronosTestDb.Exec("INSERT INTO admin_global (MitarbeiterID) VALUES (1)")
        ' The archived booking gets a fixed ID and company 1's Token via INSERT … SELECT, so
        ' nothing is inserted if company 1 has no row.
        ChronosTestDb.Exec("INSERT INTO istzeiten_imp_log (ID, MitarbeiterID, FirmaToken, Zeitstempel, KoGe) SELECT 8300301, @p0, Token, @p1, 1 FROM firma WHERE ID=1", Dora, Day.AddHours(8))
        InWindow(Of frmTimeHistory)("miTimeHistory", Sub(main, f)
                                                         ' Waits until the employee grid has filled beyond
                                                         ' two rows.
                                                         WaitFor(Function() f.dgMember.RowCount > 2)
                                                         ' Dora's row is found by the surname in its first
                                                         ' cell; selecting a cell in it makes her the
                                                         ' employee to restore.
                                                         f.dgMember.CurrentCell = f.dgMember.Rows.Cast(Of DataGridViewRow).Single(Function(r) "T23 Dorn".Equals(r.Cells(0).Value)).Cells(1)
                                                         ' Wiederherstellen: from the day before to the day after.
                                                         Answer(Of VonBisDialog)(Sub() Assert.Equal({"Buchungen wiederhergestellt."}, Messages(Sub() f.tscmdRestore.PerformClick())),
                                                                                 Sub(d)
                                                                                     ' The range runs from the day before Day to the day
                                                                                     ' after, so it covers the 08:00 booking.
                                                                                     d.Beginn = Day.AddDays(-1)
                                                                                     d.Ende = Day.AddDays(1)
                                                                                     d.cmdSave.PerformClick()
                                                                                 End Sub)
                                                     End Sub)
        ' The archived booking is back in istzeiten_imp with its original time stamp.
        Assert.Equal(Day.AddHours(8), ChronosTestDb.Exec("SELECT Zeitstempel FROM istzeiten_imp WHERE MitarbeiterID=@p0", Dora))
        ' Restoring moves the row: it is gone from the log.
        Assert.Equal(0, CInt(ChronosTestDb.Exec("SELECT COUNT(*) FROM istzeiten_imp_log WHERE MitarbeiterID=@p0", Dora)))
    End Sub

    <Fact>
    Public Sub BezahltePausenOpensWithTheSavedActivity()
        ' The activity '3' saved here is the value the window must preselect.
        ChronosTestDb.Exec("INSERT INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, 'True'), (1, @p1, '3') ON DUPLICATE KEY UPDATE Value=VALUES(Value)", "BezahltePause\Aktiv", "BezahltePause\TaetigkeitId")
        InWindow(Of frmBezahltePausen)("miBezahltePausen", Sub(main, f) Assert.Equal(3, CInt(f.cbTaetigkeit.SelectedValue)))
    End Sub

    <Fact>
    Public Sub BezahltePausenBooksTheTickedGapAsPaidBreak()
        ' Paid breaks switched on; the cleanup in InWindow sets the key back to 'False'.
        ChronosTestDb.Exec("INSERT INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, 'True') ON DUPLICATE KEY UPDATE Value='True'", "BezahltePause\Aktiv")
        ' Today 08:00-10:00 and 10:10-12:00: a gap of ten minutes in the morning.
        ChronosTestDb.Exec("INSERT INTO istzeiten (MitarbeiterID, IstZeit, Beginn, Ende, TaetigkeitID) VALUES (@p0, 2, @p1, @p2, 1), (@p0, 1.83, @p3, @p4, 1)", Dora, Today.AddHours(8), Today.AddHours(10), Today.AddHours(10 + 1 / 6), Today.AddHours(12))
        ' In the rows above, 10 + 1/6 hours is 10:10, and 1.83 is the 110 minutes from 10:10 to
        ' 12:00 in hours, rounded.
        InWindow(Of frmBezahltePausen)("miBezahltePausen", Sub(main, f)
                                                               ' Waits until the grid is bound before choosing the
                                                               ' activity and reading rows.
                                                               WaitFor(Function() f.dgDaten.DataSource IsNot Nothing)
                                                               ' Breaks are booked as Bereitschaftsdienst.
                                                               f.cbTaetigkeit.SelectedValue = 2
                                                               Dim row = f.dgDaten.Rows.Cast(Of DataGridViewRow).Single(Function(r) "T23 Dorn".Equals(r.Cells("Nachname").Value))
                                                               ' The 10:00-10:10 gap is shown as a paid break of
                                                               ' ten minutes.
                                                               Assert.Equal("10 Minuten", row.Cells("Pause (Bezahlt)").FormattedValue)
                                                               ' Ticks the row in the action column, the one tick
                                                               ' the message below counts.
                                                               row.Cells(f.cAction.Index).Value = 1
                                                               Assert.Equal({"Eine Pause zum Zubuchen ausgewählt."}, Messages(Sub() f.tscmdZubuchen.PerformClick()))
                                                           End Sub)
        ' The gap is booked as a row of its own, from 10:00 to 10:10, with the activity chosen in
        ' the combo box.
        Assert.Equal("10:00-10:10 2", ChronosTestDb.Exec("SELECT CONCAT(TIME_FORMAT(Beginn, '%H:%i'), '-', TIME_FORMAT(Ende, '%H:%i'), ' ', TaetigkeitID) FROM istzeiten WHERE MitarbeiterID=@p0 AND TaetigkeitID=2", Dora))
    End Sub

End Class
