Imports Xunit

''' <summary>
''' The vacation planner, the responsibility list and the absence requests (approve, deny, book) as
''' the administrator of company 1 works them, for an employee the test makes in chronos_test
''' (82002 Paula Planer, PKA).
''' </summary>
<Collection("chronos_test")>
Public Class PlannerApprovalTests
    Private Const Uid As Integer = 82002

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from Paula alone. Her old
    ''' mails, rota days, deviation series, absences, times and accounts are removed, and then she
    ''' is recreated.
    ''' </summary>
    Public Sub New()
        ChronosTestDb.Use()
        ' Both statements share @p0. Rota days go first because they are found through her turnus
        ' rows, which the loop below deletes.
        ChronosTestDb.Exec("DELETE me, mn FROM mail_empfaenger me JOIN mail_nachricht mn ON mn.ID=me.Mail_NachrichtID WHERE me.MitarbeiterID=@p0;
            DELETE tt FROM turnustag tt JOIN turnus t ON t.ID=tt.TurnusID WHERE t.MitarbeiterID=@p0", Uid)
        ' The LEFT JOINs also remove a deviation series that has no meta or line rows.
        ChronosTestDb.Exec("DELETE r, m, l FROM sz_deviation_rep r LEFT JOIN sz_deviation_rep_meta m ON m.Sz_Deviation_RepID=r.ID LEFT JOIN sz_deviation_rep_lines l ON l.Sz_Deviation_RepID=r.ID WHERE r.MitarbeiterID=@p0", Uid)
        For Each t In {"sollzeiten_abwesend", "istzeiten", "abwkonten", "turnus", "responsibility_ma"}
            ChronosTestDb.Exec("DELETE FROM " & t & " WHERE MitarbeiterID=@p0", Uid)
        Next
        ' She is deleted and inserted in one batch, so the row always exists with FunktionID 2.
        ' ResponsibilityListShowsWhatEachEmployeeLooksAfter expects that function to show as PKA.
        ChronosTestDb.Exec("DELETE FROM mitarbeiter WHERE ID=@p0; INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, FunktionID, EintrittsDatum) VALUES (@p0, 1, 'Planer', 'Paula', 2, '2024-01-01')", Uid)
    End Sub

    ''' <summary>Inserts an absence of Paula from begin for days whole days; returns its ID.</summary>
    Private Shared Function Absence(begin As Date, days As Integer, grund As Enums.GrundID, status As Absences.AbsenceState) As Integer
        ' Ende is one minute before the day after the last day. For example, Today with days 5
        ' ends on Today+4 at 23:59. The same command returns the new row's ID.
        Return CInt(ChronosTestDb.Exec("INSERT INTO sollzeiten_abwesend (MitarbeiterID, Beginn, Ende, GrundID, Status) VALUES (@p0, @p1, @p2, @p3, @p4); SELECT LAST_INSERT_ID();",
                                       Uid, begin, begin.AddDays(days).AddMinutes(-1), CInt(grund), CInt(status)))
    End Function

    Private Shared Function Status(id As Integer) As Integer
        Return CInt(ChronosTestDb.Exec("SELECT Status FROM sollzeiten_abwesend WHERE ID=@p0", id))
    End Function

    ''' <summary>The current row of grid becomes the one whose column holds value.</summary>
    Private Shared Sub Pick(grid As DataGridView, column As Integer, value As Integer)
        ' Single throws if no row or several rows hold the value. The current cell is set in that
        ' column of the found row.
        grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells(column).Value) = value).Cells(column)
    End Sub

    ''' <summary>Opens Urlaubsplan as the administrator and runs test on the cells of Paula's row and the column of today once the plan has loaded.</summary>
    Private Shared Sub PaulasRow(test As Action(Of DataGridViewCellCollection, Integer))
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Item(main, "miUrlaubsplan").PerformClick()
                       Dim f = main.MdiChildren.OfType(Of frmUrlaubsplan).Single
                       ' The first unit is chosen before waiting, and the plan rows are awaited
                       ' only after that.
                       f.cbUnit.SelectedIndex = 0
                       Dim g = f.dgUrlaubsplan
                       WaitFor(Function() g.RowCount > 0)
                       ' Each day's column carries its date as the header tooltip in dd.MM.yyyy.
                       ' Single expects today's date to be shown exactly once.
                       Dim day = g.Columns.Cast(Of DataGridViewColumn).Single(Function(c) c.HeaderCell.ToolTipText = Today.ToString("dd.MM.yyyy")).Index
                       ' Paula's row is found through its cm_ID cell, not through its position in
                       ' the grid.
                       test(g.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("cm_ID").Value) = Uid).Cells, day)
                   End Sub)
    End Sub

    <Fact>
    Public Sub UrlaubsplanShowsTheConfirmedVacationOnItsDay()
        Absence(Today, 1, Enums.GrundID.Urlaub, Absences.AbsenceState.ChefBestaetigt)
        PaulasRow(Sub(cells, day)
                      Assert.Equal(-10496, cells(day).Style.BackColor.ToArgb)
                      Assert.Contains("ABWESENHEIT", cells(day).ToolTipText)
                      ' The absence ends on Today at 23:59, so the next day's cell must carry no
                      ' tooltip.
                      Assert.Equal("", cells(day + 1).ToolTipText)
                  End Sub)
    End Sub

    ''' <summary>A one-day weekly repeating vacation of Paula on the first day the plan shows is drawn on that day.</summary>
    <Fact>
    Public Sub UrlaubsplanShowsARepeatingDeviationOnTheFirstDayOfThePeriod()
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Item(main, "miUrlaubsplan").PerformClick()
                       Dim f = main.MdiChildren.OfType(Of frmUrlaubsplan).Single
                       f.cbUnit.SelectedIndex = 0
                       f.mickShowDeviations.Checked = True
                       Dim g = f.dgUrlaubsplan
                       WaitFor(Function() g.RowCount > 0)
                       ' The first day the plan shows is read from the tooltip of column 6.
                       Dim first = Date.Parse(g.Columns(6).HeaderCell.ToolTipText)
                       ' The series is written only after the plan has loaded, so Refresh is
                       ' needed before it can show up.
                       Dim rep = ChronosTestDb.Exec("INSERT INTO sz_deviation_rep (MitarbeiterID, Status) VALUES (@p0, 3); SELECT LAST_INSERT_ID();", Uid)
                       ChronosTestDb.Exec("INSERT INTO sz_deviation_rep_meta VALUES (@p0, @p1, @p1, 7); INSERT INTO sz_deviation_rep_lines (Sz_Deviation_RepID, Time_Start, Time_End, TaetigkeitID, GrundID) VALUES (@p0, '08:00', '16:00', 1, @p2)", rep, first, CInt(Enums.GrundID.Urlaub))
                       f.tscmdRefresh.PerformClick()
                       Assert.Contains("ZYKLISCHE TURNUSABWEICHUNG", g.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("cm_ID").Value) = Uid).Cells(6).ToolTipText)
                   End Sub)
    End Sub

    ' Without a saved choice "Nur Urlaube anzeigen" is ticked, so a confirmed sick day stays out of the plan.
    <Fact>
    Public Sub UrlaubsplanShowsOnlyVacationsByDefault()
        ' Removing the administrator's saved choice makes the plan fall back to its default
        ' filter.
        ChronosTestDb.Exec("DELETE FROM usr_settings WHERE MitarbeiterID=1 AND `Key`='Urlaubsplan\\ShowVacationsOnly'")
        Absence(Today, 1, Enums.GrundID.Krank, Absences.AbsenceState.ChefBestaetigt)
        ' A confirmed sick day on today leaves Paula's cell for today without a tooltip.
        PaulasRow(Sub(cells, day) Assert.Equal("", cells(day).ToolTipText))
    End Sub

    <Fact>
    Public Sub ResponsibilityListShowsWhatEachEmployeeLooksAfter()
        ' REPLACE turns responsibilities on whether or not the key exists. Any older
        ' Kühlschrankkontrolle is dropped so that only the one below remains.
        ChronosTestDb.Exec("REPLACE INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, 'True'); DELETE FROM responsibility WHERE FirmaID=1 AND Name='Kühlschrankkontrolle'", "General\ActivateResponsibilities")
        ' LAST_INSERT_ID in the second statement is the responsibility just inserted, so Paula is
        ' linked to it.
        ChronosTestDb.Exec("INSERT INTO responsibility (FirmaID, Name) VALUES (1, 'Kühlschrankkontrolle'); INSERT INTO responsibility_ma (ResponsibilityID, MitarbeiterID) VALUES (LAST_INSERT_ID(), @p0)", Uid)
        Try
            RunProgram(Sub(main)
                           Login(main, "admin", "Chronos2025")
                           Item(main, "miResponsibilityList").PerformClick()
                           Dim g = main.MdiChildren.OfType(Of frmResponsibilityList).Single.dgData
                           WaitFor(Function() g.RowCount > 0)
                           ' The cells of each row are joined with spaces, and the one row
                           ' starting with "Planer" must read as name, function and
                           ' responsibility.
                           Assert.Equal("Planer Paula PKA Kühlschrankkontrolle", g.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(" ", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))).Single(Function(s) s.StartsWith("Planer")))
                       End Sub)
        Finally
            ChronosTestDb.Exec("UPDATE firma_settings SET Value='False' WHERE FirmaID=1 AND `Key`=@p0", "General\ActivateResponsibilities")
        End Try
    End Sub

    ''' <summary>One request confirmed, one refused, and a refused request to delete a confirmed vacation, which stays confirmed.</summary>
    <Fact>
    Public Sub AbwesenheitenBestaetigenConfirmsAndRefusesRequests()
        ' The three requests start 30 days apart, so none of them overlaps another.
        Dim wanted = Absence(Today.AddDays(30), 5, Enums.GrundID.Urlaub, Absences.AbsenceState.Erstellt)
        Dim refused = Absence(Today.AddDays(60), 5, Enums.GrundID.Urlaub, Absences.AbsenceState.Erstellt)
        Dim kept = Absence(Today.AddDays(90), 5, Enums.GrundID.Urlaub, Absences.AbsenceState.UserDelRequest)
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Item(main, "miAbwBestaetigung").PerformClick()
                       Dim f = main.MdiChildren.OfType(Of frmAbwesenheitBestaetigen).Single
                       ' The wait is for more than two rows, so all three requests are listed
                       ' before any is picked.
                       WaitFor(Function() f.dgVacBestaetigen.RowCount > 2)
                       ' Both comment options are turned off, so accepting and refusing raise no
                       ' input dialog.
                       f.mickCommentOnOK.Checked = False
                       f.mickCommentOnCancel.Checked = False
                       Pick(f.dgVacBestaetigen, frmAbwesenheitBestaetigen.enDG.ID, wanted)
                       Assert.Empty(Messages(Sub() f.tscmdAccept.PerformClick()))
                       For Each id In {refused, kept}
                           Pick(f.dgVacBestaetigen, frmAbwesenheitBestaetigen.enDG.ID, id)
                           Assert.Empty(Messages(Sub() f.tscmdDeny.PerformClick()))
                       Next
                       ' The accepted request and the refused deletion request both end at 2. Only
                       ' the refused new request ends at 3.
                       Assert.Equal({2, 3, 2}, {Status(wanted), Status(refused), Status(kept)})
                       ' After handling, none of the three IDs may remain in the grid's first
                       ' column.
                       Assert.DoesNotContain(f.dgVacBestaetigen.Rows.Cast(Of DataGridViewRow), Function(r) {wanted, refused, kept}.Contains(CInt(r.Cells(0).Value)))
                   End Sub)
    End Sub

    ''' <summary>The comment the administrator edits while refusing goes into the notification mail to Paula.</summary>
    <Fact>
    Public Sub AbwesenheitenBestaetigenMailsTheEditedCommentOfARefusal()
        Dim wanted = Absence(Today.AddDays(30), 5, Enums.GrundID.Urlaub, Absences.AbsenceState.Erstellt)
        ChronosTestDb.Exec("REPLACE INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, 'True')", "Mail\NotifyRequestChanges")
        Try
            RunProgram(Sub(main)
                           Login(main, "admin", "Chronos2025")
                           Item(main, "miAbwBestaetigung").PerformClick()
                           Dim f = main.MdiChildren.OfType(Of frmAbwesenheitBestaetigen).Single
                           WaitFor(Function() f.dgVacBestaetigen.RowCount > 0)
                           ' With a comment on refusal, Deny opens an input dialog. Answer sees
                           ' every form, and only frmInputForm is filled in.
                           f.mickCommentOnCancel.Checked = True
                           Pick(f.dgVacBestaetigen, frmAbwesenheitBestaetigen.enDG.ID, wanted)
                           Answer(Of Form)(Sub() f.tscmdDeny.PerformClick(),
                                           Sub(d)
                                               If d.GetType.Name <> "frmInputForm" Then Return
                                               d.Controls.Find("txtInput", True).Single.Text = "Schlüssel abgeben"
                                               d.Controls.Find("cmd2", True).OfType(Of Button).Single.PerformClick()
                                           End Sub)
                       End Sub)
            ' The constructor removed Paula's old mails, so the single notification is read. Its
            ' body must end with the edited comment after a tab.
            Assert.EndsWith("Kommentar:" & vbTab & "Schlüssel abgeben", CStr(ChronosTestDb.Exec("SELECT mn.Body FROM mail_nachricht mn JOIN mail_empfaenger me ON me.Mail_NachrichtID=mn.ID WHERE me.MitarbeiterID=@p0", Uid)))
        Finally
            ChronosTestDb.Exec("UPDATE firma_settings SET Value='False' WHERE FirmaID=1 AND `Key`=@p0", "Mail\NotifyRequestChanges")
        End Try
    End Sub

    ''' <summary>The administrator deletes Paula's requested vacation from her list of absences; with planner notifications on, Paula is told it was deleted.</summary>
    <Fact>
    Public Sub DeletingAnAbsenceMailsTheOwnerThatItWasDeleted()
        Absence(Today.AddDays(30), 5, Enums.GrundID.Urlaub, Absences.AbsenceState.Erstellt)
        ChronosTestDb.Exec("REPLACE INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, 'True')", "Mail\NotifyPlannerChanges")
        Try
            RunProgram(Sub(main)
                           Login(main, "admin", "Chronos2025")
                           ' The absences window is built for Paula directly, with her ID, name
                           ' and company, instead of being opened from a menu.
                           Dim f As New frmAbwesenheit With {.UserID = Uid, .Username = "Paula Planer", .CompanyId = 1}
                           main.OpenMDIChild(f)
                           WaitFor(Function() f.dgAbwesenheit.RowCount > 0)
                           ' Her only absence is the current row. Deleting it must raise just the
                           ' confirmation prompt.
                           Assert.Equal({"Um mit dem Löschen fortzufahren, bestätigen Sie bitte mit 'Ja'."}, Messages(Sub() f.tscmdLoeschen.PerformClick()))
                       End Sub)
            ' The notification to Paula must start with the deletion notice.
            Assert.StartsWith("Abwesenheit wurde gelöscht.", CStr(ChronosTestDb.Exec("SELECT mn.Body FROM mail_nachricht mn JOIN mail_empfaenger me ON me.Mail_NachrichtID=mn.ID WHERE me.MitarbeiterID=@p0", Uid)))
        Finally
            ChronosTestDb.Exec("UPDATE firma_settings SET Value='False' WHERE FirmaID=1 AND `Key`=@p0", "Mail\NotifyPlannerChanges")
        End Try
    End Sub

    ''' <summary>Paula works 08:00-16:00 every day; her confirmed sick leave of yesterday is booked into her time sheet.</summary>
    <Fact>
    Public Sub AbwesenheitNachbuchenBooksTheConfirmedAbsenceIntoTheTimeSheet()
        ' The rota began 28 days ago and repeats weekly. Its 56 weekly hours equal seven days of 8
        ' hours.
        Dim id = ChronosTestDb.Exec("INSERT INTO turnus (MitarbeiterID, Beginn, Rythmus, Wochenstunden) VALUES (@p0, CURDATE() - INTERVAL 28 DAY, 1, 56); SELECT LAST_INSERT_ID();", Uid)
        ' MariaDB's seq_1_to_7 supplies days 1 to 7, one rota day each, 08:00–16:00 with 8 target
        ' hours.
        ChronosTestDb.Exec("INSERT INTO turnustag (TurnusID, TurnusWoche, Tag, SollArbeitszeit, Beginn, Ende, TaetigkeitID) SELECT @p0, 1, seq, 8, '08:00', '16:00', 1 FROM seq_1_to_7", id)
        Dim sick = Absence(Today.AddDays(-1), 1, Enums.GrundID.Krank, Absences.AbsenceState.ChefBestaetigt)
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Item(main, "miAbwBuchen").PerformClick()
                       Dim f = main.MdiChildren.OfType(Of frmAbwesenheitBuchen).Single
                       WaitFor(Function() f.dgAbwBuchen.RowCount > 0)
                       ' The selection is cleared first so that Buchen books only the sick day.
                       f.dgAbwBuchen.ClearSelection()
                       ' The row is matched through its bound sz_ID, the absence's own ID, and not
                       ' through a visible cell.
                       f.dgAbwBuchen.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(DirectCast(r.DataBoundItem, DataRowView)("sz_ID")) = sick).Selected = True
                       Messages(Sub() f.tscmdBuchen.PerformClick())
                       Assert.Equal(99, Status(sick))
                       ' Yesterday's time row must carry GrundID 2 and 8 hours, the length of the
                       ' 08:00–16:00 rota day.
                       Assert.Equal("2 8", ChronosTestDb.Exec("SELECT CONCAT(GrundID, ' ', ROUND(IstZeit)) FROM istzeiten WHERE MitarbeiterID=@p0 AND DATE(Beginn)=CURDATE() - INTERVAL 1 DAY", Uid))
                       ' Once booked, the absence must drop out of the list of absences still to
                       ' book.
                       Assert.Equal(0, f.dgAbwBuchen.Rows.Cast(Of DataGridViewRow).Count(Function(r) CInt(DirectCast(r.DataBoundItem, DataRowView)("sz_ID")) = sick))
                   End Sub)
    End Sub

End Class
