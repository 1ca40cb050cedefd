Imports Xunit

''' <summary>
''' Benutzer › Dienstplan (frmDienstplanV2) for the seed company and a week with a rota (Mon, Tue,
''' Thu, Fri 08-12), a confirmed absence (Wed) and a confirmed deviation (Tue 13-17), loaded through
''' the form's own code; then an absence planned from two selected cells through the context menu.
''' The same employee in Fehlende Mitarbeiter and Buchungshistorie.
''' </summary>
<Collection("chronos_test")>
Public Class RosterFormTests
    Private Const CompanyId As Integer = 1
    Private Const Uid As Integer = 91001
    ''' <summary>
    ''' All test days derive from this with AddDays: +1 Tuesday, +2 Wednesday, +3 Thursday, +4
    ''' Friday.
    ''' </summary>
    Private ReadOnly Monday As Date = #9/9/2030#

    Public Sub New()
        ChronosTestDb.Use()
        ChronosTestDb.Exec("DELETE tt FROM turnustag tt JOIN turnus t ON t.ID=tt.TurnusID WHERE t.MitarbeiterID=@p0", Uid)
        ' Covers every table these facts write to, including cyclic deviations and the booking
        ' log. The mitarbeiter row goes last, after its dependent rows.
        For Each t In {"turnus WHERE MitarbeiterID", "sollzeiten_abwesend WHERE MitarbeiterID", "sollzeiten_ohneturnus WHERE MitarbeiterID", "sz_deviation_rep WHERE MitarbeiterID", "istzeiten_imp_log WHERE MitarbeiterID", "mitarbeiter WHERE ID"}
            ChronosTestDb.Exec("DELETE FROM " & t & "=@p0", Uid)
        Next
        ChronosTestDb.Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, FunktionID, AbteilungID) VALUES (@p0, @p1, 'Plan', 'Paula', 2, 1)", Uid, CompanyId)
        ' One-week rota starting the Monday before, so every week repeats days 1, 2, 4 and 5 at
        ' 08-12.
        Dim rota = CInt(ChronosTestDb.Exec("INSERT INTO turnus (MitarbeiterID, Beginn, Rythmus, Wochenstunden) VALUES (@p0, '2030-09-02', 1, 16); SELECT LAST_INSERT_ID();", Uid))
        For Each day In {1, 2, 4, 5}
            ChronosTestDb.Exec("INSERT INTO turnustag (TurnusID, TurnusWoche, Tag, Beginn, Ende, TaetigkeitID) VALUES (@p0, 1, @p1, '08:00', '12:00', 1)", rota, day)
        Next
        ' Whole-day absence on Wednesday; begin and end are the same date.
        ChronosTestDb.Exec("INSERT INTO sollzeiten_abwesend (MitarbeiterID, Beginn, Ende, GrundID, Status) VALUES (@p0, @p1, @p1, @p2, 2)", Uid, Monday.AddDays(2), CInt(Chronos.Enums.GrundID.Krank))
        ' Deviation on Tuesday 13:00-17:00 worth 4 hours, which the form shows in place of
        ' Tuesday's rota.
        ChronosTestDb.Exec("INSERT INTO sollzeiten_ohneturnus (MitarbeiterID, SollArbeitszeit, SollArbeitszeit_SumTag, Beginn, Ende, TaetigkeitID, GrundID, Status) VALUES (@p0, 4, 4, @p1, @p2, 1, 0, 3)", Uid, Monday.AddDays(1).AddHours(13), Monday.AddDays(1).AddHours(17))
        ' These forms are created directly rather than through a login, so the current
        ' administrator is filled in by hand before they read rights and settings.
        CurrentUser.FillCurrentUser(New Query.Login.mdlQuery_Login.LoginInfo With {
            .UserId = 1, .Companyid = CompanyId, .FirmengruppeID = 1, .Vorname = "Test", .Nachname = "Admin", .IsAdmin = True, .IsAdminNow = True})
    End Sub

    <Fact>
    Public Sub WeekShowsRotaAbsenceAndDeviationAndTheContextMenuPlansAnAbsence()
        ' Every 50 ms the timer runs AnswerDialogs on the UI thread, so dialogs opened by a click
        ' are noted, answered or closed while that click is still running.
        Using f As New frmDienstplanV2, tmr As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler tmr.Tick, AddressOf AnswerDialogs
            tmr.Start()
            ' Given a Thursday, the form must widen the period to the whole Monday-Sunday week, as
            ' the next assert checks.
            f.LoadTimePeriod(Monday.AddDays(3))
            f.Show()
            ' Lets pending messages run so the grid is filled before any cell is read.
            Application.DoEvents()
            Assert.Equal({Monday, Monday.AddDays(6)}, {f.StartDate.Date, f.EndDate.Date})

            ' 09:00 lies inside Monday's 08-12 rota; 13:00 lies outside any plan, so its tooltip
            ' is empty.
            Assert.StartsWith("TURNUS" & Environment.NewLine & "Zeit:        08:00-12:00", Slot(f, Monday, 9).ToolTipText)
            Assert.Equal("", Slot(f, Monday, 13).ToolTipText)
            ' Tuesday's deviation takes the place of its rota: 13-17 instead of 08-12.
            Assert.StartsWith("TURNUSABWEICHUNG" & Environment.NewLine & "Zeit:        13:00-17:00", Slot(f, Monday.AddDays(1), 14).ToolTipText)
            ' Tuesday's rota hours, displaced by the deviation, show as an unplanned absence.
            Assert.StartsWith("TURNUSABWEICHUNG" & Environment.NewLine & "Abwesenheit: UNGEPLANT", Slot(f, Monday.AddDays(1), 9).ToolTipText)
            Assert.StartsWith("GANZT. ABWESENHEIT" & Environment.NewLine & "Abwesenheit: Krank", Slot(f, Monday.AddDays(2), 9).ToolTipText)

            ' Thursday and Friday selected, "Abwesenheit erstellen..." from the context menu.
            f.dgDienstplan.CurrentCell = Slot(f, Monday.AddDays(3), 9)
            ' The current cell plus this one give a selection spanning Thursday to Friday.
            Slot(f, Monday.AddDays(4), 10).Selected = True
            ' The absence dialog this opens is filled and saved by AnswerDialogs, which records
            ' the days it showed.
            f.miNewVacFromCells.PerformClick()

            ' The dialog took the first and last selected day.
            Assert.Equal({Monday.AddDays(3), Monday.AddDays(4)}, DialogDays)
            ' Single also proves exactly one Urlaub absence was stored.
            Dim planned = Absences.Absences.GetByUserId(Uid).Single(Function(a) a.AbsenceID = Chronos.Enums.GrundID.Urlaub)
            Assert.Equal({Monday.AddDays(3), Monday.AddDays(4)}, {planned.Begin, planned.End})
            ' The roster was loaded again and shows it.
            Assert.StartsWith("GANZT. ABWESENHEIT" & Environment.NewLine & "Abwesenheit: Urlaub", Slot(f, Monday.AddDays(4), 9).ToolTipText)
            ' No message box came up anywhere in the flow.
            Assert.Empty(MessageTexts)
        End Using
    End Sub

    <Fact>
    Public Sub CyclicDeviationDialogAndSubmenuOptionsWork()
        Using f As New frmDienstplanV2, tmr As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler tmr.Tick, AddressOf AnswerDialogs
            tmr.Start()
            f.LoadTimePeriod(Monday)
            f.Show()
            Application.DoEvents()
            ' "Zyklische Turnusabweichung erstellen..." on Thursday opens the dialog in repeating mode.
            f.dgDienstplan.CurrentCell = Slot(f, Monday.AddDays(3), 9)
            ' AnswerDialogs notes the dialog's mode, employee and start date in CyclicDialog, then
            ' cancels it.
            f.miPlanZylTurAbw.PerformClick()
            ' The enum is cast to Integer to match the Integer stored from the combo box inside
            ' the Object array.
            Assert.Equal({CInt(frmSollOhneTurnusEdit.AppearanceMode.Repeating), Uid, Monday.AddDays(3)}, CyclicDialog)
            ' The options with a submenu tick on a click and switch their setting.
            Dim was = {f.mickMemos.Checked, f.mickFuncSum.Checked}
            f.mickMemos.PerformClick()
            f.mickFuncSum.PerformClick()
            Assert.Equal({Not was(0), Not was(1)}, {f.mickMemos.Checked, f.mickFuncSum.Checked})
            ' Each click must also change the stored user setting, not only the menu tick.
            Assert.Equal({Not was(0), Not was(1)}, {CurrentUser.Settings.Dienstplan.PlannerNotes, CurrentUser.Settings.Dienstplan.FuncSum})
            Assert.Empty(MessageTexts)
        End Using
    End Sub

    <Fact>
    Public Sub CsvExportWritesTheTimesOfACyclicDeviation()
        ' Every 7 days from the Saturday before the week, so this week's Saturday carries 10-14.
        AddSaturdayCyclicDeviation()
        Using f As New frmDienstplanV2, tmr As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler tmr.Tick, AddressOf AnswerDialogs
            tmr.Start()
            f.LoadTimePeriod(Monday)
            f.Show()
            Application.DoEvents()
            f.miExportCSV.PerformClick()
            ' The file lands under the temp folder and is named after the week label the form
            ' shows.
            Dim csv = IO.File.ReadAllLines(IO.Path.Combine(IO.Path.GetTempPath, "ApoTimer", "Export", "Dienstplan " & f.lblKW.Text & ".csv"))
            ' The employee's line must end with the cyclic deviation's times followed by one empty
            ' quoted field.
            Assert.EndsWith(";""10:00 - 14:00"";""""", csv.Single(Function(l) l.StartsWith("Paula Plan;")))
        End Using
    End Sub

    ''' <summary>"Administrator Chronos verwalten..." in the roster opens the editor only for the administrator.</summary>
    <Theory, InlineData("benutzer", "Benutzer2025", False), InlineData("admin", "Chronos2025", True)>
    Public Sub VerwaltenOpensTheMasterDataOnlyWithTheRightToManageTheEmployee(user As String, password As String, allowed As Boolean)
        ' Runs the whole program, logs in with the given account and opens the roster from the
        ' main menu.
        ProgramDriver.RunProgram(Sub(main)
                                     ProgramDriver.Login(main, user, password)
                                     ProgramDriver.Item(main, "miDienstplanV2").PerformClick()
                                     Dim f = main.MdiChildren.OfType(Of frmDienstplanV2).Single
                                     Application.DoEvents()
                                     ' Uses the seed employee with ID 1 rather than the one this
                                     ' class inserts.
                                     Dim row = f.dgDienstplan.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells(frmDienstplanV2.enDG.mID).Value) = 1)
                                     f.dgDienstplan.CurrentCell = row.Cells(frmDienstplanV2.enDG.AutoTablesBeginn)
                                     ' Messages returns the texts of message boxes shown while the
                                     ' click runs.
                                     Dim texts = ProgramDriver.Messages(Sub() f.miMAInfo.PerformClick())
                                     ' Allowed means the editor opens and no message appears;
                                     ' refused means a message and no editor.
                                     Assert.Equal(allowed, main.MdiChildren.OfType(Of frmMitarbeiterEdit).Any)
                                     Assert.Equal(Not allowed, texts.Any)
                                 End Sub)
    End Sub

    <Fact>
    Public Sub FehlendeMitarbeiterListsThePlannedEmployeeWithoutBooking()
        ' The Saturdays' cyclic deviation does not replace Monday's rota.
        AddSaturdayCyclicDeviation()
        Using f As New frmMissingEmployees With {.CompanyId = 1}
            f.Show()
            Application.DoEvents()
            ' The list is read for Monday, whose planned time comes from the rota.
            f.tsdpDate.Selector.SelectedDate = Monday
            f.tscmdRefresh.PerformClick()
            Dim row = f.dgDaten.Rows.Cast(Of DataGridViewRow).Single(Function(r) "Paula Plan".Equals(r.Cells(0).Value))
            ' Skip(1) drops the name column; the rest shows the employee still planned by rota on
            ' Monday at 08-12.
            Assert.Equal({"Offizin", "Turnus", "08:00 - 12:00", "Nein"}, row.Cells.Cast(Of DataGridViewCell).Skip(1).Select(Function(c) c.Value.ToString))
        End Using
    End Sub

    <Fact>
    Public Sub BuchungshistorieShowsTheEmployeeAndTheArchivedBooking()
        ' INSERT…SELECT copies company 1's Token into the log row; both the row ID and the
        ' employee are Uid.
        ChronosTestDb.Exec("INSERT INTO istzeiten_imp_log (ID, MitarbeiterID, FirmaToken, Zeitstempel) SELECT @p0, @p0, Token, @p1 FROM firma WHERE ID=1", Uid, Monday.AddHours(8))
        Using f As New frmTimeHistory With {.CompanyId = 1}
            f.Show()
            Application.DoEvents()
            Dim row = f.dgMember.Rows.Cast(Of DataGridViewRow).Single(Function(r) "Plan".Equals(r.Cells(0).Value))
            ' Making a cell of the row current loads that employee's bookings into dgTimeData.
            f.dgMember.CurrentCell = row.Cells(1)
            Assert.Equal({"Plan", "Paula", "PKA"}, row.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value.ToString))
            ' The first booking listed is the one logged for Monday 08:00.
            Assert.Equal(Monday.AddHours(8), f.dgTimeData.Rows(0).Cells(0).Value)
        End Using
    End Sub

    ''' <summary>Every seven days from Saturday 07.09.2030, 10:00-14:00.</summary>
    Private Sub AddSaturdayCyclicDeviation()
        ' Header row of the cyclic deviation, returning its ID for the meta and line rows.
        Dim dev = CInt(ChronosTestDb.Exec("INSERT INTO sz_deviation_rep (MitarbeiterID, Status) VALUES (@p0, 3); SELECT LAST_INSERT_ID();", Uid))
        ' The meta row is inserted by position: deviation ID, first day, last day, interval in
        ' days.
        ChronosTestDb.Exec("INSERT INTO sz_deviation_rep_meta VALUES (@p0, '2030-09-07', '2030-12-31', 7); INSERT INTO sz_deviation_rep_lines (Sz_Deviation_RepID, Time_Start, Time_End, TaetigkeitID) VALUES (@p0, '10:00', '14:00', 1)", dev)
    End Sub

    ''' <summary>Gruppe: "..." shows for a saved employee group and opens it to rename it and to delete it.</summary>
    <Fact>
    Public Sub SavedEmployeeGroupIsRenamedAndDeletedThroughItsButton()
        ' Every existing group of the company is marked deleted with 2, so the new group is the
        ' only live one.
        ChronosTestDb.Exec("UPDATE membergroups SET Geloschen=2 WHERE FirmaID=@p0", CompanyId)
        ' The new group's ID, used to select it and to check its row later.
        Dim id = CInt(ChronosTestDb.Exec("INSERT INTO membergroups (FirmaID, Name) VALUES (@p0, 'Früh'); SELECT LAST_INSERT_ID();", CompanyId))
        Using f As New frmDienstplanV2
            ' "..." opens the group's dialog; act runs once the dialog shows the group.
            Dim openGroup = Sub(name As String, act As Action(Of frmMemberGroup))
                                Using tmr As New System.Windows.Forms.Timer With {.Interval = 50}
                                    AddHandler tmr.Tick, Sub()
                                                             Dim d = Application.OpenForms.OfType(Of frmMemberGroup).FirstOrDefault(Function(x) x.Visible AndAlso x.TextBox1.Text = name AndAlso x.tscmdSave.Enabled)
                                                             If d Is Nothing Then Return
                                                             ' Stopped before act, so a further tick during act's
                                                             ' work cannot run it twice.
                                                             tmr.Stop()
                                                             act(d)
                                                         End Sub
                                    tmr.Start()
                                    f.cmdEditGroups.PerformClick()
                                End Using
                            End Sub
            f.LoadTimePeriod(Monday)
            f.Show()
            Application.DoEvents()
            ' Selecting a saved group is what makes the "..." button visible.
            f.mgsGroups.SelectedValue = id
            Assert.True(f.cmdEditGroups.Visible)
            openGroup("Früh", Sub(d)
                                  d.TextBox1.Text = "Spät"
                                  d.tscmdSave.PerformClick()
                              End Sub)
            Assert.Equal("Spät", ChronosTestDb.Exec("SELECT Name FROM membergroups WHERE ID=@p0", id))
            ' Deleting asks for confirmation; Messages records that text and answers the box.
            Assert.Equal({"Sie sind im Begriff die gesamte Gruppe zu entfernen!"}, Messages(Sub() openGroup("Spät", Sub(d) d.tscmdLoeschen.PerformClick())))
            ' The group ends marked deleted with 2, like the others, and the button hides again.
            Assert.Equal(2, ChronosTestDb.Exec("SELECT Geloschen FROM membergroups WHERE ID=@p0", id))
            Assert.False(f.cmdEditGroups.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' Set once the absence dialog has been answered; a dialog still showing after that means
    ''' saving was refused.
    ''' </summary>
    Private DialogDays As Date()
    ''' <summary>
    ''' Mode, employee and start date read from the cyclic-deviation dialog.
    ''' </summary>
    Private CyclicDialog As Object()
    ''' <summary>
    ''' When the absence dialog was first seen; MinValue means not yet.
    ''' </summary>
    Private DialogSeen As Date
    ''' <summary>
    ''' Texts of every message box closed by AnswerDialogs; the facts expect it empty.
    ''' </summary>
    Private ReadOnly MessageTexts As New List(Of String)

    ''' <summary>
    ''' Message boxes are noted and closed; the absence dialog, once it shows the days of the cells,
    ''' saves them as leave.
    ''' </summary>
    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        ' ToList copies the matches first, since closing forms changes OpenForms during the loop.
        For Each m In Application.OpenForms.OfType(Of Base.frmMsgForm).Where(Function(x) x.Visible).ToList
            MessageTexts.Add(m.Controls.Find("lblText", True).Single.Text)
            m.Close()
        Next
        ' Only a visible dialog whose IsBusy is False is read and cancelled.
        For Each c In Application.OpenForms.OfType(Of frmSollOhneTurnusEdit).Where(Function(x) x.Visible AndAlso Not x.IsBusy).ToList
            CyclicDialog = {CInt(c.cbAppearance.SelectedValue), c.UserId, c.dtpBegin.Value.Date}
            c.cmdCancel.PerformClick()
        Next
        Dim d = Application.OpenForms.OfType(Of frmAbwesenheitEdit).FirstOrDefault(Function(x) x.Visible)
        If d Is Nothing Then Exit Sub
        If DialogDays IsNot Nothing Then
            d.Close() ' still open: saving was refused
            Exit Sub
        End If
        ' The days are put in once the dialog is shown; it is answered at the latest after 5 s.
        If DialogSeen = Date.MinValue Then DialogSeen = Now
        ' Waits until the dialog's end date has become Friday, or 5 s have passed; after that it
        ' saves whatever it shows, and the DialogDays assert catches wrong days.
        If d.dtpEnde.Value.Date <> Monday.AddDays(4) AndAlso Now < DialogSeen.AddSeconds(5) Then Exit Sub
        DialogDays = {d.dtpBeginn.Value.Date, d.dtpEnde.Value.Date}
        d.cbGrund.SelectedValue = CInt(Chronos.Enums.GrundID.Urlaub)
        d.cmdSpeichern.PerformClick()
    End Sub

    ''' <summary>The employee's cell of the hour column starting at hour on day.</summary>
    Private Shared Function Slot(f As frmDienstplanV2, day As Date, hour As Integer) As DataGridViewCell
        ' Finds the employee's row by the ID in the mID column; Single fails if the row is missing
        ' or repeated.
        Dim row = f.dgDienstplan.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells(frmDienstplanV2.enDG.mID).Value) = Uid)
        ' Hour columns start at AutoTablesBeginn; each keeps its day in Tag and a two-digit hour
        ' as header, e.g. hour 9 matches "09".
        Dim col = f.dgDienstplan.Columns.Cast(Of DataGridViewColumn).Single(Function(c) c.Index >= frmDienstplanV2.enDG.AutoTablesBeginn AndAlso CDate(c.Tag) = day AndAlso c.HeaderText = hour.ToString("00"))
        Return row.Cells(col.Index)
    End Function
End Class
