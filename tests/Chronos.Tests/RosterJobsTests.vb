Imports Xunit

''' <summary>
''' Benutzer › Dienstplan (frmDienstplanV2) of the seed company, opened from the menu by the
''' administrator and turned to the week of Monday 09.09.2030: real-time status, planner notes, working-time check, print, the
''' context-menu items RosterFormTests leaves out, and the presentation mode. Employees 84001-84003
''' are ours.
''' </summary>
<Collection("chronos_test")>
Public Class RosterJobsTests
    Private ReadOnly Uids As Integer() = {84001, 84002, 84003}
    Private Shared ReadOnly Monday As Date = #9/9/2030#

    Public Sub New()
        ChronosTestDb.Use()
        ChronosTestDb.Exec("DELETE tt FROM turnustag tt JOIN turnus t ON t.ID=tt.TurnusID WHERE t.MitarbeiterID BETWEEN 84001 AND 84003")
        For Each t In {"turnus", "sollzeiten_abwesend", "sollzeiten_ohneturnus", "sz_deviation_rep", "istzeiten_imp", "nachtdienst_dienste", "mitarbeiter"}
            ChronosTestDb.Exec($"DELETE FROM {t} WHERE {If(t = "mitarbeiter", "ID", "MitarbeiterID")} BETWEEN 84001 AND 84003")
        Next
        ChronosTestDb.Exec("DELETE FROM kvitems WHERE FirmaID=1 AND Bezeichnung='T24 KV'; DELETE FROM plannernotes WHERE FirmaID=1")
        ChronosTestDb.Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, FunktionID, AbteilungID, EintrittsDatum) VALUES (84001, 1, 'Rot', 'Rita', 2, 1, '2020-01-01'), (84002, 1, 'Rot', 'Rolf', 2, 1, '2020-01-01'), (84003, 1, 'Rot', 'Rosa', 2, 1, '2020-01-01')")
    End Sub

    ''' <summary>Optionen › Echtzeit: Rita has come in today (green), Rolf has come and gone (yellow), Rosa has not booked (red).</summary>
    <Fact>
    Public Sub EchtzeitStatusColoursTodaysBookings()
        ChronosTestDb.Exec("INSERT INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, '2') ON DUPLICATE KEY UPDATE Value='2'", "General\ErfassungsArt")
        ChronosTestDb.Exec("INSERT INTO istzeiten_imp (MitarbeiterID, Zeitstempel, KoGe) VALUES (84001, CURDATE() + INTERVAL 1 SECOND, 1), (84002, CURDATE() + INTERVAL 1 SECOND, 1), (84002, CURDATE() + INTERVAL 2 SECOND, 2)")
        Try
            Roster(Sub(f)
                       Dim was = f.mickShowEchtzeitStatus.Checked
                       If Not was Then f.mickShowEchtzeitStatus.PerformClick()
                       ' The dot in the middle of the status cell, on the plan drawn whole (as its print does), since other classes' employees push ours below the window's edge.
                       Dim dot = Function(uid As Integer)
                                     Dim g = f.dgDienstplan
                                     Dim r = Row(f, uid)
                                     Dim col = g.GetColumnDisplayRectangle(frmDienstplanV2.enDG.EchtzeitStatus, False)
                                     Dim y = g.ColumnHeadersHeight + g.Rows.Cast(Of DataGridViewRow).Take(r.Index).Where(Function(x) x.Visible).Sum(Function(x) x.Height) + r.Height \ 2
                                     Using bmp = DirectCast(GetType(frmDienstplanV2).GetMethod("RenderPlan", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing), Bitmap)
                                         Return bmp.GetPixel(col.X + col.Width \ 2, y).ToArgb
                                     End Using
                                 End Function
                       WaitFor(Function() dot(84001) = Color.LimeGreen.ToArgb)
                       Assert.Equal({Color.LimeGreen.ToArgb, Color.Gold.ToArgb, Color.Red.ToArgb}, Uids.Select(dot))
                       If Not was Then f.mickShowEchtzeitStatus.PerformClick()
                   End Sub)
        Finally
            ChronosTestDb.Use()
            ChronosTestDb.Exec("UPDATE firma_settings SET Value='0' WHERE FirmaID=1 AND `Key`=@p0", "General\ErfassungsArt")
        End Try
    End Sub

    ''' <summary>Optionen › Notizfelder: a note typed above Monday is saved with Enter and shown again after Aktualisieren.</summary>
    <Fact>
    Public Sub PlannerNoteIsSavedWithEnter()
        Roster(Sub(f)
                   Dim was = f.mickMemos.Checked
                   If Not was Then f.mickMemos.PerformClick()
                   Application.DoEvents()
                   Dim note = Descendants(f).OfType(Of DataTextbox).Single(Function(t) t.Visible AndAlso CDate(t.Key) = Monday)
                   note.Text = "T24 Inventur"
                   GetType(TextBox).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(note, {New KeyEventArgs(Keys.Enter)})
                   Assert.Equal("T24 Inventur", ChronosTestDb.Exec("SELECT Value FROM plannernotes WHERE FirmaID=1 AND Datum=@p0", Monday))
                   f.tscmdRefresh.PerformClick()
                   Assert.Contains(Descendants(f).OfType(Of DataTextbox), Function(t) CDate(t.Key) = Monday AndAlso t.Text = "T24 Inventur")
                   If Not was Then f.mickMemos.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Pausentrennlinien at 12 and 15 Uhr: the hour headers of both hours are red, not just the first one's.</summary>
    <Fact>
    Public Sub EveryNoonHourHeaderIsRed()
        Roster(Sub(f)
                   f.DayNoon = New List(Of Integer) From {12, 15}
                   f.tscmdRefresh.PerformClick()
                   Dim noon = f.dgDienstplan.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Index >= frmDienstplanV2.enDG.AutoTablesBeginn AndAlso CDate(c.Tag) = Monday AndAlso {"12", "15"}.Contains(c.HeaderText))
                   Assert.Equal({Color.Red, Color.Red}, noon.Select(Function(c) c.HeaderCell.Style.ForeColor))
               End Sub)
    End Sub

    ''' <summary>The zoom slider at 150 % widens Monday's 08 Uhr column by half and shows no error box.</summary>
    <Fact>
    Public Sub ZoomSliderWidensTheColumns()
        Roster(Sub(f)
                   Dim col = Slot(f, Monday, 8).OwningColumn
                   Dim width = col.Width
                   Assert.Empty(Messages(Sub() f.ZoomControl.Value = 150))
                   Assert.Equal(CInt(width * 1.5F), col.Width)
               End Sub)
    End Sub

    ''' <summary>
    ''' Arbeitszeit prüfen: Rita's Monday of 12 hours under a working-time agreement allowing 10
    ''' opens her check result with that warning.
    ''' </summary>
    <Fact>
    Public Sub ArbeitszeitPruefenShowsTheWarningOfTheLongDay()
        ' The agreement's other limits are 0 (off), as its window saves them.
        Dim zero = "NAZ_d, NAZ_w, DrUnit, DrInMonths, DrInWeeks, maxNAZ_d_DR, maxNAZ_w_DR, maxUebertragPos_DR, maxUebertragNeg_DR, HAZ_w, MaxHAZab_d_DR, MaxHAZab_w_DR, HAZab_w, minPause_1hWV, UeZ, UeZ_20bis6_SoFT, LZ_VM, LZ_NM, LZ_20bis6_SoFT, LZ_8Dec, LZ_Sa_NM, LZ_Sa_beforeChristmas"
        Dim kv = ChronosTestDb.Exec($"INSERT INTO kvitems (FirmaID, Bezeichnung, HAZ_d, {zero}) VALUES (1, 'T24 KV', 10{String.Concat(Enumerable.Repeat(", 0", 22))}); SELECT LAST_INSERT_ID();")
        Dim rota = ChronosTestDb.Exec("INSERT INTO turnus (MitarbeiterID, Beginn, Rythmus, Wochenstunden, KVitem) VALUES (84001, @p0, 1, 12, @p1); SELECT LAST_INSERT_ID();", Monday, kv)
        ChronosTestDb.Exec("INSERT INTO turnustag (TurnusID, TurnusWoche, Tag, SollArbeitszeit, Beginn, Ende, TaetigkeitID) VALUES (@p0, 1, 1, 12, '06:00', '18:00', 1)", rota)
        Roster(Sub(f)
                   Assert.Empty(Messages(Sub() f.tscmdAZCheck.PerformClick()))
                   Dim result = DirectCast(f.MdiParent, frmMain).MdiChildren.OfType(Of frmDRCheckResult).Single
                   Application.DoEvents()
                   Assert.Equal(84001, result.UserID)
                   Assert.Contains(result.dgMessages.Rows.Cast(Of DataGridViewRow), Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) "Höchstarbeitszeit pro Tag hat mit 12,00h die Obergrenze von 10,00h überschritten!".Equals(c.Value)))
               End Sub)
    End Sub

    ''' <summary>Druckmenü…, OK in the print dialog: the plan goes out as one landscape page (on Mono straight to the printer, see the README).</summary>
    <Fact>
    Public Sub DruckmenuPrintsThePlanOnOneLandscapePage()
        Roster(Sub(f)
                   Dim pages As New List(Of Boolean)
                   Dim printer = DirectCast(GetType(frmDienstplanV2).GetField("_PrinterAsync", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), PrintDialogAsync)
                   AddHandler printer.PrintDocument.PrintPage, Sub(s, e) pages.Add(e.PageSettings.Landscape)
                   Answer(Of Form)(Sub()
                                       f.tscmdPrintExact.PerformClick()
                                       WaitFor(Function() pages.Count > 0 AndAlso f.tscmdPrintExact.Enabled)
                                   End Sub,
                                   Sub(d)
                                       If d.Text = "Print" Then Descendants(d).OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                       If Not TypeOf d Is PrintPreviewDialog Then Return
                                       WaitFor(Function() pages.Count > 0)
                                       d.Close()
                                   End Sub)
                   Assert.Equal({True}, pages)
               End Sub)
    End Sub

    ''' <summary>
    ''' The context menu's items that RosterFormTests leaves out: the dialogs to edit Monday's absence
    ''' and Thursday's fees (closed again), deleting the absence, the deviation and
    ''' the cyclic deviation from Wednesday, the night duty on Thursday, and the employee's absence
    ''' list, time balance and working-time check.
    ''' </summary>
    <Fact>
    Public Sub ContextMenuDeletesPlansAssignsNightDutyAndOpensTheEmployeesWindows()
        ChronosTestDb.Exec("INSERT INTO sollzeiten_abwesend (MitarbeiterID, Beginn, Ende, GrundID, Status) VALUES (84001, @p0, @p0, @p1, 2)", Monday, CInt(Chronos.Enums.GrundID.Urlaub))
        ChronosTestDb.Exec("INSERT INTO sollzeiten_ohneturnus (MitarbeiterID, SollArbeitszeit, SollArbeitszeit_SumTag, Beginn, Ende, TaetigkeitID, GrundID, Status) VALUES (84001, 4, 4, @p0, @p1, 1, 0, 3)", Monday.AddDays(1).AddHours(13), Monday.AddDays(1).AddHours(17))
        Dim dev = ChronosTestDb.Exec("INSERT INTO sz_deviation_rep (MitarbeiterID, Status) VALUES (84001, 3); SELECT LAST_INSERT_ID();")
        ChronosTestDb.Exec("INSERT INTO sz_deviation_rep_meta VALUES (@p0, @p1, '2030-12-31', 7); INSERT INTO sz_deviation_rep_lines (Sz_Deviation_RepID, Time_Start, Time_End, TaetigkeitID) VALUES (@p0, '10:00', '14:00', 1)", dev, Monday.AddDays(2))
        Roster(Sub(f)
                   Dim click = Function(day As Integer, hour As Integer, item As ToolStripItem)
                                   f.dgDienstplan.CurrentCell = Slot(f, Monday.AddDays(day), hour)
                                   Return Messages(Sub() item.PerformClick())
                               End Function
                   Dim dialogs As New List(Of String)
                   Answer(Of Form)(Sub() dialogs.AddRange({click(0, 9, f.miEditVac), click(3, 9, f.miEditFees)}.SelectMany(Function(m) m)),
                                   Sub(d)
                                       If Not {GetType(frmAbwesenheitEdit), GetType(frmFeeEdit)}.Contains(d.GetType) Then Return
                                       dialogs.Add(d.GetType.Name & " " & DirectCast(d, ATFormEx).UserID)
                                       d.DialogResult = DialogResult.Cancel
                                   End Sub)
                   Assert.Equal({"frmAbwesenheitEdit 84001", "frmFeeEdit 84001"}, dialogs)
                   Assert.Equal(3, {click(0, 9, f.miDelVac), click(1, 14, f.miDelTurAbw), click(2, 11, f.miDelZylTurAbw)}.Count(Function(m) m.Single.StartsWith("Um mit dem Löschen fortzufahren")))
                   Assert.Empty(click(3, 9, f.miSetNachtdienst))
                   click(3, 9, f.miPlanVac)
                   click(3, 9, f.miZeitsaldo)
                   click(3, 9, f.miAZCheck)
                   Dim main = DirectCast(f.MdiParent, frmMain)
                   Assert.Equal({84001, 84001, 84001}, {main.MdiChildren.OfType(Of frmAbwesenheit).Single.UserID, main.MdiChildren.OfType(Of frmZADetails).Single.UserID, main.MdiChildren.OfType(Of frmDRCheckResult).Single.UserID})
               End Sub)
        Assert.Equal("0 0 0 2030-09-12", ChronosTestDb.Exec("SELECT CONCAT_WS(' ', (SELECT COUNT(*) FROM sollzeiten_abwesend WHERE MitarbeiterID=84001 AND Geloschen=0), (SELECT COUNT(*) FROM sollzeiten_ohneturnus WHERE MitarbeiterID=84001 AND Geloschen=0), (SELECT COUNT(*) FROM sz_deviation_rep WHERE MitarbeiterID=84001 AND Geloschen=0), (SELECT GROUP_CONCAT(DATE(Datum)) FROM nachtdienst_dienste WHERE MitarbeiterID=84001))"))
    End Sub

    ''' <summary>
    ''' Präsentations-Modus is refused without the licence module Dienstplan-Anzeige; switched on in
    ''' the admin panel, it shows the plan read-only without its toolbar. The module is switched off
    ''' again.
    ''' </summary>
    <Fact>
    Public Sub PraesentationsModusNeedsTheLicenceModule()
        Roster(Sub(f)
                   Assert.StartsWith("Sie haben nicht die geeignete Lizenz um das Modul 'Dienstplan-Anzeige' zu verwenden.", Messages(Sub() f.tscmdActivatePlannerDisplay.PerformClick()).Single)
                   Assert.False(f.PresentationMode)
               End Sub)
        ' The module is switched while no roster is open: the panel's save waits on the database, and a roster reload run meanwhile failed on Mono.
        SetModule(Function(p) p.ckPlannerDisplay, True)
        Try
            Roster(Sub(f)
                       Assert.Empty(Messages(Sub() f.tscmdActivatePlannerDisplay.PerformClick()))
                       Assert.Equal({True, False, False}, {f.PresentationMode, f.tsHeader.Visible, f.dgDienstplan.Enabled})
                       f.miDeactivatePlannerDisplay.PerformClick()
                       Assert.False(f.PresentationMode)
                   End Sub)
        Finally
            SetModule(Function(p) p.ckPlannerDisplay, False)
        End Try
    End Sub

#Region "Helpers"

    ''' <summary>Logs in as the administrator, opens Dienstplan and runs test on the loaded week.</summary>
    Private Shared Sub Roster(test As Action(Of frmDienstplanV2))
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Item(main, "miDienstplanV2").PerformClick()
                       Dim f = main.MdiChildren.OfType(Of frmDienstplanV2).Single
                       Application.DoEvents()
                       f.LoadTimePeriod(Monday)
                       test(f)
                   End Sub)
        ChronosTestDb.Use()
    End Sub

    Private Shared Function Row(f As frmDienstplanV2, uid As Integer) As DataGridViewRow
        Return f.dgDienstplan.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells(frmDienstplanV2.enDG.mID).Value) = uid)
    End Function

    ''' <summary>The employee's cell of the hour column starting at hour on day.</summary>
    Private Shared Function Slot(f As frmDienstplanV2, day As Date, hour As Integer) As DataGridViewCell
        Dim col = f.dgDienstplan.Columns.Cast(Of DataGridViewColumn).Single(Function(c) c.Index >= frmDienstplanV2.enDG.AutoTablesBeginn AndAlso CDate(c.Tag) = day AndAlso c.HeaderText = hour.ToString("00"))
        Return Row(f, 84001).Cells(col.Index)
    End Function

#End Region

End Class
