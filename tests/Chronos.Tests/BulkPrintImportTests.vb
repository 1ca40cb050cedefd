Imports System.IO
Imports Xunit

''' <summary>
''' Bulk entry, the print manager's monthly sheets and the real-time import, as admin from the main
''' window against chronos_test (company 1): Zora has a duty pattern Mon–Fri 08:00–16:00, Yannick none.
''' </summary>
<Collection("chronos_test")>
Public Class BulkPrintImportTests
    ''' <summary>
    ''' Fixed IDs let the constructor delete what earlier runs left behind before inserting again.
    ''' </summary>
    Private Const Zora As Integer = 2201
    Private Const Yannick As Integer = 2202

    ''' <summary>
    ''' Rows are deleted child before parent: pattern days by a join on their pattern, then
    ''' patterns, bookings, imports and absences, then the employees.
    ''' </summary>
    Public Sub New()
        ChronosTestDb.Use()
        ChronosTestDb.Exec("DELETE tt FROM turnustag tt JOIN turnus t ON t.ID=tt.TurnusID WHERE t.MitarbeiterID IN (@p0, @p1)", Zora, Yannick)
        For Each t In {"turnus", "istzeiten", "istzeiten_imp", "sollzeiten_abwesend"}
            ChronosTestDb.Exec("DELETE FROM " & t & " WHERE MitarbeiterID IN (@p0, @p1)", Zora, Yannick)
        Next
        ChronosTestDb.Exec("DELETE FROM mitarbeiter WHERE ID IN (@p0, @p1)", Zora, Yannick)
        ChronosTestDb.Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, Email, TaetigkeitID, FunktionID, AbteilungID, EintrittsDatum) VALUES " &
                           "(@p0, 1, 'Zettel', 'Zora', 'zora.zettel@musterfirma.example', 1, 0, 1, '2020-01-01'), (@p1, 1, 'Yilmaz', 'Yannick', '', 1, 0, 1, '2020-01-01')", Zora, Yannick)
        ' LAST_INSERT_ID in the same batch returns the new pattern's ID for the days below.
        Dim rota = ChronosTestDb.Exec("INSERT INTO turnus (MitarbeiterID, Beginn, Rythmus, Wochenstunden) VALUES (@p0, '2024-01-01', 1, 40); SELECT LAST_INSERT_ID();", Zora)
        ' seq_1_to_5 yields 1 to 5, so days 1 to 5 of the weekly pattern get 8 hours from 08:00 to
        ' 16:00.
        ChronosTestDb.Exec("INSERT INTO turnustag (TurnusID, Tag, SollArbeitszeit, SollArbeitszeit_SumTag, Beginn, Ende, TaetigkeitID) SELECT @p0, seq, 8, 8, '08:00', '16:00', 1 FROM seq_1_to_5", rota)
    End Sub

    <Fact>
    Public Sub MassenerfassungBooksVacationOnTheDaysOfThePattern()
        ' Zeitterminal › Massenerfassung: absent for vacation from Monday 03.06.2030 to Wednesday.
        Massenerfassung(Sub(f)
                            ' The end is set before the begin, as in the other Massenerfassung
                            ' tests.
                            f.dtpEnde.Value = #6/5/2030#
                            f.dtpBeginn.Value = #6/3/2030#
                            f.radAbwesend.Checked = True
                            f.cbGrund.SelectedIndex = f.cbGrund.FindStringExact("Urlaub")
                            Messages(Sub()
                                         f.cmdOK.PerformClick()
                                         ' The loop pumps messages while the worker runs, so its
                                         ' completion and any message boxes are handled on the UI
                                         ' thread.
                                         While f.bwWork.IsBusy : Application.DoEvents() : Threading.Thread.Sleep(20) : End While
                                     End Sub)
                            f.Close()
                        End Sub)
        ChronosTestDb.Use()
        ' Three days, Monday to Wednesday, all of them pattern days, each booked once with the
        ' vacation reason.
        Assert.Equal("03.06.,04.06.,05.06.", ChronosTestDb.Exec("SELECT GROUP_CONCAT(DATE_FORMAT(Beginn, '%d.%m.') ORDER BY Beginn) FROM istzeiten WHERE MitarbeiterID=@p0 AND GrundID=@p1", Zora, CInt(Enums.GrundID.Urlaub)))
    End Sub

    ''' <summary>Massenerfassung, absent sick on Tuesday 04.06.2030, a day without times: the booked day is reported and the dialog returns OK.</summary>
    <Fact>
    Public Sub MassenerfassungReportsTheBookedDaysAndReturnsOK()
        ' Declared outside the lambda so the results can be asserted after the program run ends.
        Dim texts As New List(Of String), result As DialogResult
        Massenerfassung(Sub(f)
                            ' A picked day keeps the time of day of the picker, and the begin picker is made after the end picker.
                            f.dtpEnde.Value = #6/4/2030 8:00#
                            ' Begin one minute after end on the same date keeps the range to that
                            ' single day.
                            f.dtpBeginn.Value = #6/4/2030 8:01#
                            f.radAbwesend.Checked = True
                            f.cbGrund.SelectedIndex = f.cbGrund.FindStringExact("Krank")
                            texts = Messages(Sub()
                                                 f.cmdOK.PerformClick()
                                                 WaitFor(Function() f.cmdOK.Enabled)
                                             End Sub)
                            result = f.DialogResult
                            f.Close()
                        End Sub)
        ' The text ends with a space, and 1 is the count of days booked.
        Assert.Contains("1 Tage wurden aktualisiert. ", texts)
        Assert.Equal(DialogResult.OK, result)
    End Sub

    ''' <summary>Massenerfassung, present on 04.06. and 05.06.2030 within Zora's confirmed vacation of 03.06.–07.06.: the vacation is booked, as on its first and last day.</summary>
    <Fact>
    Public Sub MassenerfassungPresentBooksTheVacationThatEnclosesTheDays()
        ' A vacation with Status 2 covers Monday to Friday around the two days entered as present.
        ChronosTestDb.Exec("INSERT INTO sollzeiten_abwesend (MitarbeiterID, Beginn, Ende, GrundID, Status) VALUES (@p0, '2030-06-03', '2030-06-07', @p1, 2)", Zora, CInt(Enums.GrundID.Urlaub))
        Massenerfassung(Sub(f)
                            f.dtpEnde.Value = #6/5/2030#
                            f.dtpBeginn.Value = #6/4/2030#
                            f.radAnwesend.Checked = True
                            Messages(Sub()
                                         f.cmdOK.PerformClick()
                                         WaitFor(Function() f.cmdOK.Enabled)
                                     End Sub)
                            f.Close()
                        End Sub)
        ChronosTestDb.Use()
        ' Each of the two days is expected once with GrundID 6, and no presence row.
        Assert.Equal("04.06. 6,05.06. 6", ChronosTestDb.Exec("SELECT GROUP_CONCAT(DATE_FORMAT(Beginn, '%d.%m.'), ' ', GrundID ORDER BY Beginn) FROM istzeiten WHERE MitarbeiterID=@p0", Zora))
    End Sub

    ''' <summary>Druckmanager: Zora's sheet of this month printed to a file, under the name that the mailing looks for (OutsideServersTests).</summary>
    <Fact>
    Public Sub PrintManagerPrintsTheSheetToAFile()
        ' A random folder name keeps runs apart, and the final check can expect exactly one file.
        Dim folder = Path.Combine(Path.GetTempPath(), "monatszettel-" & Path.GetRandomFileName())
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       main.miDruckMonatszettel.PerformClick()
                       Dim f = main.MdiChildren.OfType(Of frmPrintmanagerReports).Single
                       Dim users = f.mlUsers.DataSource
                       ' The row is added to the bound table, and reassigning the DataSource makes
                       ' the list show it.
                       users.Rows.Add(Zora, "Zettel", "Zora")
                       f.mlUsers.DataSource = users
                       f.ckForcePDF.Checked = True
                       f.txtQuellordner.Text = folder
                       ' Alle Drucken: Ja, the print dialog's OK; "Verzeichnis nun anzeigen?" Nein.
                       Answer(Of Form)(Sub()
                                           f.tscmdPrint.PerformClick()
                                           ' Printing runs in a worker, and the loop ends after
                                           ' two minutes at most.
                                           Dim until = Now.AddMinutes(2)
                                           While f.bwPrintLoop.IsBusy AndAlso Now < until : Application.DoEvents() : Threading.Thread.Sleep(20) : End While
                                       End Sub,
                                       Sub(d)
                                           ' A form that is not a message box gets OK. The "PDFs
                                           ' wurden erstellt." box gets Nein, and every other
                                           ' message box gets Ja.
                                           Dim answer = If(TypeOf d IsNot Base.frmMsgForm, "OK", If(d.Controls.Find("lblText", True).Single.Text = "PDFs wurden erstellt.", "Nein", "Ja"))
                                           Descendants(d).OfType(Of Button).FirstOrDefault(Function(b) b.Visible AndAlso b.Text = answer)?.PerformClick()
                                       End Sub)
                   End Sub)
        ' The file name carries the current year and month, which is why the test prints this
        ' month.
        Assert.Equal({"Monatszettel Zettel Zora " & Now.ToString("yyyy-MM") & ".pdf"}, Directory.GetFiles(folder).Select(Function(x) Path.GetFileName(x)))
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>Echtzeitverwaltung lists Yannick's clock bookings (no pattern, no deviation); Importieren books them.</summary>
    <Fact>
    Public Sub EchtzeitverwaltungImportsBookingsOfADayWithoutPatternOrDeviation()
        ' Two days back keeps the bookings in the past.
        Dim day = Today.AddDays(-2)
        ' The setting becomes '2' for the import, and the Finally sets it to '0' again.
        ChronosTestDb.Exec("INSERT INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, '2') ON DUPLICATE KEY UPDATE Value='2'", "General\ErfassungsArt")
        ' KoGe 1 at 08:00 and KoGe 2 at 16:30 make one day with a coming and a going.
        ChronosTestDb.Exec("INSERT INTO istzeiten_imp (MitarbeiterID, Zeitstempel, KoGe) VALUES (@p0, @p1, 1); INSERT INTO istzeiten_imp (MitarbeiterID, Zeitstempel, KoGe) VALUES (@p0, @p2, 2)", Yannick, day.AddHours(8), day.AddHours(16.5))
        Try
            RunProgram(Sub(main)
                           Login(main, "admin", "Chronos2025")
                           Assert.Empty(Messages(Sub()
                                                     main.miTimeimport.PerformClick()
                                                     ' About two seconds of message pumping, so the
                                                     ' window can load its list.
                                                     For i = 1 To 40 : Application.DoEvents() : Threading.Thread.Sleep(50) : Next
                                                 End Sub))
                           Dim f = main.MdiChildren.OfType(Of frmEchtzeitverwaltung).Single
                           Dim rows = CType(f.dgImport.DataSource, IEnumerable(Of Query.Terminal.mdlQuery_Terminal.EchtzeitImport)).ToList
                           ' Only Yannick's row is selected for import.
                           rows.ForEach(Sub(r) r.Selected = r.UserId = Yannick)
                           Assert.Equal("Dienst", rows.Single(Function(r) r.UserId = Yannick).TaetigkeitName)
                           Assert.Equal({"Ausgewählten Elemente: 1", "Import abgeschlossen."}, Messages(Sub() f.tscmdImport.PerformClick()))
                       End Sub)
        Finally
            ChronosTestDb.Use()
            ChronosTestDb.Exec("UPDATE firma_settings SET Value='0' WHERE FirmaID=1 AND `Key`=@p0", "General\ErfassungsArt")
        End Try
        ' One row with GrundID 1 is expected, spanning 08:00 to 16:30 with activity 1.
        Assert.Equal($"{day:yyyy-MM-dd} 08:00:00-16:30:00 1", ChronosTestDb.Exec("SELECT CONCAT(Beginn, '-', TIME(Ende), ' ', TaetigkeitID) FROM istzeiten WHERE MitarbeiterID=@p0 AND GrundID=1", Yannick))
    End Sub

#Region "Helpers"

    ''' <summary>Logs in as the administrator, picks Zora in the employee list and runs book in Zeitterminal › Massenerfassung once it is shown.</summary>
    Private Shared Sub Massenerfassung(book As Action(Of frmMassenerfassung))
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Messages(Sub()
                                    Item(main, "miMember").PerformClick()
                                    For i = 1 To 40 : Application.DoEvents() : Threading.Thread.Sleep(50) : Next
                                End Sub)
                       Dim list = main.MdiChildren.OfType(Of frmMitarbeiter).Single
                       ' The row is found through late-bound Id on the bound item. The first
                       ' visible cell is chosen because a hidden cell cannot be the current cell.
                       list.dgMembersList.CurrentCell = list.dgMembersList.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, Object).Id = Zora).Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
                       ' Mono shows the dialog before its Load has run, so the input waits for Shown.
                       Answer(Of frmMassenerfassung)(Sub() list.tscmdMassenerfassung.PerformClick(), Sub(f) AddHandler f.Shown, Sub() book(f))
                   End Sub)
    End Sub

#End Region

End Class
